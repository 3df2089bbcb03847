' Holds small shared helpers: one centers a form on the primary screen, one grows a
' two-dimensional string table along with its row flags, and one maps a field type name to a
' number.
Imports System.Runtime.InteropServices
Module clsSelMenuMod1
    Public bOK As Boolean
#Region " CheckBox Dll for Listboxes"
    Declare Function SendMessage Lib "user32" _
       Alias "SendMessageA" (ByVal hwnd As Integer, _
       ByVal wMsg As Integer, ByVal wParam As Integer, _
                             ByRef lParam As Integer) As Integer
#End Region
#Region "Center Form"
    Public Sub Form_Center(ByRef F As Form)
        'Centers Form
        F.Left = (Screen.PrimaryScreen.Bounds.Width - F.Width) / 2
        F.Top = (Screen.PrimaryScreen.Bounds.Height - F.Height) / 2
    End Sub

#End Region
    Public Sub Help()

    End Sub
    ''' <summary>
    ''' ReDim Preserve can only resize the last dimension, so rows are copied out and back through a
    ''' temporary array; size 5 grown by 10 returns 15, with rows 6 to 15 left Nothing.
    ''' </summary>
    Public Sub RedimPreserve(ByRef NRowsSizeInOut As Integer, ByVal NRowExp As Integer, ByVal NCols As Integer, ByRef CVals(,) As String, ByRef ITotFlg() As Boolean)
        Dim IRow, ICol, ISize As Integer
        ISize = NRowsSizeInOut + NRowExp
        Dim CTmp(ISize, NCols) As String
        For IRow = 0 To NRowsSizeInOut
            For ICol = 0 To NCols
                CTmp(IRow, ICol) = CVals(IRow, ICol)
            Next
        Next
        NRowsSizeInOut = ISize
        ReDim CVals(NRowsSizeInOut, NCols)
        For IRow = 0 To NRowsSizeInOut
            For ICol = 0 To NCols
                CVals(IRow, ICol) = CTmp(IRow, ICol)
            Next
        Next
        ReDim Preserve ITotFlg(NRowsSizeInOut)
        CTmp = Nothing
    End Sub
    ''' <summary>
    ''' Matching ignores case, and any unlisted name, such as "double", falls to 1.
    ''' </summary>
    Public Function ISetFldTyp(ByRef strFldType As String) As Integer
        Dim IFldTyp As Integer
        Select Case LCase(strFldType)
            Case "string" : IFldTyp = 0
            Case "date", "datetime" : IFldTyp = 2
            Case "int32", "integer", "int16" : IFldTyp = 3
            Case Else : IFldTyp = 1
        End Select
        ISetFldTyp = IFldTyp
    End Function
End Module

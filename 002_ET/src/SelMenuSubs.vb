Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Public Class SelMenuSubs

    Public Shared Sub Form_Center(ByRef F As Form)


        ' Centres on the primary screen only; e.g. width 1920 and form 800 give Left 560.
        F.Left = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - F.Width) / 2
        F.Top = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - F.Height) / 2
    End Sub

    'loads Command2, element 3
    Public Shared Sub Help()
    End Sub

    ''' <summary>
    ''' NRowExp must not be negative, and CVals must already reach NRowsSizeInOut rows and NCols
    ''' columns.
    ''' </summary>
    Public Shared Sub RedimPreserve(ByRef NRowsSizeInOut As Integer, ByVal NRowExp As Integer, ByVal NCols As Integer, ByRef CVals(,) As String, ByRef ITotFlg() As Boolean)

        'creates ITotFlg (calc. in fctn CalcSortCriteria, l 45) if Nrows=1
        '*calculates LBound & UBound of CVals that is to be expanded
        'or added to ETUserForm130

        'NCols arbitrary, since also zero for both dimension creates error (msg)

        '*redimensions CVals
        'one more possibly to have the zeroth (input) column (later put temporarily to zero)
        Dim CValsTemp(,) As String
        Dim NRowsSizeOut As Integer
        ' Upper bounds grow, e.g. 9 plus 5 gives 14; NRowsSizeInOut is updated to this.
        NRowsSizeOut = NRowsSizeInOut + NRowExp
        ReDim CValsTemp(NRowsSizeOut, NCols)
        Dim i As Integer
        Dim j As Integer
        For i = 0 To NRowsSizeInOut
            For j = 0 To NCols
                CValsTemp(i, j) = CVals(i, j)
            Next j
        Next i

        NRowsSizeInOut = NRowsSizeOut
        ' Added rows hold Nothing, and added ITotFlg entries are False.
        ReDim CVals(NRowsSizeInOut, NCols)
        For i = 0 To NRowsSizeInOut
            For j = 0 To NCols
                CVals(i, j) = CValsTemp(i, j)
            Next j
        Next

        ReDim Preserve ITotFlg(NRowsSizeInOut)
        CValsTemp = Nothing
    End Sub
    ''' <summary>
    ''' Case-insensitive; int16 also maps to 3, and any other name, empty included, maps to 1.
    ''' </summary>
    Public Shared Function ISetFldTyp(ByRef strFldType As String) As Integer
        'called in module DeferredSwap_Print l 89
        Dim strFldTypeL As String

        strFldTypeL = LCase(strFldType)
        If strFldTypeL = "string" Then
            ISetFldTyp = 0
        ElseIf strFldTypeL = "date" Or strFldTypeL = "datetime" Then
            ISetFldTyp = 2
        ElseIf strFldTypeL = "int32" Or strFldTypeL = "integer" Then
            ISetFldTyp = 3
        ElseIf strFldTypeL <> "int16" Then
            ISetFldTyp = 1
        Else
            ISetFldTyp = 3

        End If
    End Function

End Class

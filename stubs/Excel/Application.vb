' Stand-in for Excel (the host program, reached through Microsoft.Office.Interop.Excel and through
' CreateObject("Excel.Application")): the application object and its workbook collection. Only the members
' the suite calls. Workbooks.Open reads a real .xls / .xlsx with ExcelDataReader; a new workbook keeps its
' cells in memory and, made Visible, shows each sheet in a plain window.

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' The application. Found by Mono's CreateObject through its ProgId in the assemblies beside the program.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application

        Private mVisible As Boolean
        Private ReadOnly mWorkbooks As New Workbooks(Me)

        ''' <summary>Number of sheets a workbook made by Workbooks.Add gets.</summary>
        Public Property SheetsInNewWorkbook As Integer = 1

        ''' <summary>Excel's prompts, such as the one to save on Quit; the stand-in has none to show.</summary>
        Public Property DisplayAlerts As Boolean = True

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return mWorkbooks
            End Get
        End Property

        ''' <summary>True shows every sheet of every workbook in its window; False hides them.</summary>
        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                mVisible = value
                For Each oBook As Workbook In mWorkbooks.mBooks
                    For Each oSheet As Worksheet In oBook.Worksheets.mSheets
                        If value Then oSheet.Show() Else oSheet.Hide()
                    Next
                Next
            End Set
        End Property

        ''' <summary>Closes the windows and drops the workbooks.</summary>
        Public Sub Quit()
            For Each oBook As Workbook In mWorkbooks.mBooks
                For Each oSheet As Worksheet In oBook.Worksheets.mSheets
                    oSheet.CloseWindow()
                Next
            Next
            mWorkbooks.mBooks.Clear()
            mVisible = False
        End Sub

    End Class

    ''' <summary>The class name the early-bound code creates with New.</summary>
    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks

        Friend ReadOnly mApp As Application
        Friend ReadOnly mBooks As New List(Of Workbook)

        Friend Sub New(oApp As Application)
            mApp = oApp
        End Sub

        ''' <summary>Workbook by 1-based position or by name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Workbook
            Get
                If TypeOf Index Is String Then Return mBooks.First(Function(b) String.Compare(b.Name, CStr(Index), True) = 0)
                Return mBooks(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>A new workbook of SheetsInNewWorkbook empty sheets (Sheet1, Sheet2, ...).</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim oBook As New Workbook(mApp, "Book" & (mBooks.Count + 1))
            For I As Integer = 1 To Math.Max(1, mApp.SheetsInNewWorkbook)
                oBook.Worksheets.mSheets.Add(New Worksheet(oBook, "Sheet" & I))
            Next
            mBooks.Add(oBook)
            If mApp.Visible Then mApp.Visible = True
            Return oBook
        End Function

        ''' <summary>Opens a workbook file: its sheets, in the file's order and with the file's names, with their cells.</summary>
        Public Function Open(Filename As String) As Workbook
            Dim oBook As New Workbook(mApp, Path.GetFileName(Filename))
            Using oStream As FileStream = File.Open(Filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using oReader As IExcelDataReader = ExcelReaderFactory.CreateReader(oStream)
                    Do
                        Dim oSheet As New Worksheet(oBook, oReader.Name)
                        Dim IRow As Integer = 0
                        While oReader.Read()
                            IRow += 1
                            For IC As Integer = 0 To oReader.FieldCount - 1
                                If oReader.GetValue(IC) IsNot Nothing Then oSheet.SetCell(IRow, IC + 1, oReader.GetValue(IC))
                            Next
                        End While
                        oBook.Worksheets.mSheets.Add(oSheet)
                    Loop While oReader.NextResult()
                End Using
            End Using
            mBooks.Add(oBook)
            If mApp.Visible Then mApp.Visible = True
            Return oBook
        End Function

    End Class

    Public Class Workbook

        Friend ReadOnly mApp As Application
        Private ReadOnly mSheets As Sheets

        Friend Sub New(oApp As Application, strName As String)
            mApp = oApp
            Name = strName
            mSheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Name As String

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return mSheets
            End Get
        End Property

    End Class

    ''' <summary>The worksheets of a workbook.</summary>
    Public Class Sheets

        Friend ReadOnly mBook As Workbook
        Friend ReadOnly mSheets As New List(Of Worksheet)

        Friend Sub New(oBook As Workbook)
            mBook = oBook
        End Sub

        ''' <summary>Worksheet by 1-based position or by name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then Return mSheets.First(Function(s) String.Compare(s.Name, CStr(Index), True) = 0)
                Return mSheets(CInt(Index) - 1)
            End Get
        End Property

    End Class

End Namespace

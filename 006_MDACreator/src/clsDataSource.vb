''' <summary>
''' The data source a table is made from: an Access database, an Excel workbook, a SQL Server or
''' an Oracle database, opened through OleDb. The server forms leave the catalog and sign-in in
''' the GlbSubs g* fields.
''' </summary>
Public Class clsDataSource
    Public IDBTyp As eDBType
    Public cnn As OleDb.OleDbConnection
    Public bDBOpen As Boolean = False
    Public TblofTbls As DataTable
    Public WorkSheetName As String = ""

    ''' <summary>
    ''' Opens dsn (a file, or a server's name) and lists its tables in TblofTbls. For a workbook,
    ''' WorkSheetName is the name of its first sheet (GetWorkBookName).
    ''' </summary>
    Public Function OpenDataSource(ByVal typ As eDBType, ByVal dsn As String) As Boolean
        Dim strCnn As String = ""
        Dim bNew As Boolean = LCase(dsn).EndsWith(".accdb") Or LCase(dsn).EndsWith(".xlsx") 'ACE files
        If bDBOpen Then cnn.Close()
        bDBOpen = False
        IDBTyp = typ
        Select Case typ
            Case eDBType.Access
                strCnn = "Provider=" & If(bNew, "Microsoft.ACE.OLEDB.12.0", "Microsoft.Jet.OLEDB.4.0") & ";Data Source=" & dsn & ";"
            Case eDBType.Excel
                strCnn = "Provider=" & If(bNew, "Microsoft.ACE.OLEDB.12.0", "Microsoft.Jet.OLEDB.4.0") & ";Data Source=" & dsn & _
                         ";Extended Properties=" & Chr(34) & If(bNew, "Excel 12.0", "Excel 8.0") & ";HDR=YES;" & Chr(34)
            Case eDBType.SqlServer
                If gSqlServerAuthType = "Sql Server" Then
                    strCnn = "Provider=SQLOLEDB;Password='" & gPwd & "';User ID='" & gUsn & "';Initial Catalog=" & gCat & ";Data Source=" & dsn
                Else
                    strCnn = "Provider=SQLOLEDB;Data Source=" & dsn & ";Initial Catalog=" & gCat & ";Integrated Security=SSPI;"
                End If
            Case eDBType.Oracle
                strCnn = "Provider=MSDAORA;Data Source=" & dsn & ";User Id=" & gUsn & ";Password=" & gPwd & "; "
        End Select
        Cursor.Current = Cursors.WaitCursor
        Try
            cnn = New OleDb.OleDbConnection(strCnn)
            cnn.Open()
            TblofTbls = cnn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, If(typ = eDBType.Oracle, "PROD", Nothing), Nothing, "TABLE"})
            If typ = eDBType.Excel Then GetWorkBookName(dsn)
            bDBOpen = True
        Catch ex As Exception
            MessageBox.Show("Error opening database: " & dsn & vbCrLf & ex.Message, "Database open error.", MessageBoxButtons.OK)
        End Try
        Cursor.Current = Cursors.Default
        Return bDBOpen
    End Function

    ''' <summary>
    ''' WorkSheetName = the name of the first worksheet of the workbook, as Excel opens it.
    ''' </summary>
    Public Sub GetWorkBookName(ByVal ExcelFile As String)
        Dim ExcelApp As New Microsoft.Office.Interop.Excel.Application
        ExcelApp.Workbooks.Open(ExcelFile)
        WorkSheetName = ExcelApp.Workbooks.Item(1).Worksheets.Item(1).Name
        ExcelApp.Quit()
    End Sub
End Class

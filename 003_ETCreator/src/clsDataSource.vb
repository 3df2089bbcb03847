Option Explicit On
Option Strict On

Imports System.Data.OleDb
Imports ET
Imports GenSubs
Imports Microsoft.Office.Interop

Imports System.IO

Public Enum eDBType
  Access     ' .mdb or .accdb files
  SqlServer
  Oracle
  Excel
  MySql
End Enum

Namespace Global.MDGenSubs
''' <summary>
''' Holds one open OLE DB connection at a time, plus the table list and file parts of the data
''' source it reached. Callers fill dsInfo and then call OpenDataSource, which routes to one opener
''' per source kind.
''' </summary>
Public Class clsDataSource
  ' ******************  Current Data Source ******************
  Public cnn As OleDbConnection
  ''' <summary>
  ''' Set only from an opener's result in OpenDataSource and cleared by CloseDB. The openers
  ''' themselves never set it.
  ''' </summary>
  Public bDBOpen As Boolean = False                   ' True if DB is open
  Public dsInfo As New clsDataSourceInfo

  ''' <summary>
  ''' Schema rows from GetOleDbSchemaTable, filtered to type "TABLE" so views and system tables are
  ''' left out. Replaced on each successful open and left as it was when an open fails.
  ''' </summary>
  Public TblofTbls As DataTable

  ''' <summary>
  ''' Filled by FileParts from the chosen file, so only the Access and Excel paths update it.
  ''' </summary>
  Public DbDir As String
  Public DbFile As String

  ' Current excel information
  Public OExcel As Object                            ' Current Excel Instance
  Public OBook As Object                             ' Current Excel Workbook
  Public OSheet As Object                            ' Current Excel Worksheet
  Public WorkSheetName As String                    ' WorkSheet Name

  Public strCurDataSource As String                  ' string that summarizes current database
  ''' <summary>
  ''' Only OpenAccess and OpenExcel assign this field. The other openers declare a local strCnn that
  ''' hides it, so on those paths it keeps the previous value.
  ''' </summary>
  Private strCnn As String                           ' Last Connection String used.

  ' ds.Dbo is the open database: this object's cnn and bDBOpen.
  Public ReadOnly Property Dbo() As clsDataSource
    Get
      ' Returns this same instance, so ds.Dbo.cnn and ds.cnn are one connection.
      Return Me
    End Get
  End Property

  Public Sub CloseDB()
    ' The connection object is kept after closing, so a later open replaces it and does not reuse
    ' it.
    If Not cnn Is Nothing Then cnn.Close()
    bDBOpen = False
  End Sub


  ''' <summary>
  ''' Closes any open connection first, so a failed open always leaves the source closed and not
  ''' still on the old connection. Returns the opener's result and rebuilds the status text.
  ''' </summary>
  Public Function OpenDataSource() As Boolean

    ' Close any open file.
    If bDBOpen = True And Not cnn Is Nothing Then
      cnn.Close()
    End If
    bDBOpen = False

    ' If IDBTyp matches no case, bDBOpen stays False and the status reads Closed.
    Select Case dsInfo.IDBTyp
      Case ET.eDBType.Access
        bDBOpen = OpenAccess()

      Case ET.eDBType.SqlServer
        bDBOpen = OpenSqlSvr()

      Case ET.eDBType.Oracle
        bDBOpen = OpenOracle()

      Case ET.eDBType.Excel
        bDBOpen = OpenExcel()

      Case ET.eDBType.MySql
        bDBOpen = OpenMySql()

    End Select

    If bDBOpen Then
      ' For example, an Access open of C:\d\a.mdb gives "Current Data Source: Access: C:\d\a.mdb".
      ' The catalog is added only when gCat is non-blank, and OpenAccess and OpenExcel clear it,
      ' so only server sources show one.
      strCurDataSource = "Current Data Source: " & dsInfo.IDBTyp.ToString & ": " & dsInfo.gDSN
      If dsInfo.gCat.Trim.Length > 0 Then
        strCurDataSource = strCurDataSource & " : " & dsInfo.gCat
      End If
    Else
      strCurDataSource = "Current Data Source: Closed"
    End If

    Return bDBOpen
  End Function

  ' ****************************************************************************
  ' * Open Data base
  ' ****************************************************************************

  Public Function OpenAccess() As Boolean
    Dim strDBFile As String = dsInfo.gDSN
    ' File sources have no catalog. Clearing it keeps the status line from showing a stale one
    ' left over from a server source.
    dsInfo.gCat = ""
    Cursor.Current = Cursors.WaitCursor

    ' Validate that the file exists.
    If Not FileExists(strDBFile) Then
      ' A missing file does not fail at once. The user may browse for another, and GetFileName
      ' gets strDBFile by reference.
      If MessageBox.Show("Access Database: " & strDBFile & " was not found." & vbCrLf & vbCrLf & _
                          "Do you want to Select a different Location?", "Data Source File not found.", _
                          MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
        GetFileName("", strDBFile, "Select the Access Database to use as the Data Source.", _
                         "Access Databases(*.mdb)|*.mdb|All Files (*.*)|*.*")
      End If
      ' Checked again so that answering No, cancelling, or picking a path that is gone all return
      ' False before any connection is tried.
      If Not FileExists(strDBFile) Then
        Return False
      End If
      ' Storing the replacement path means the status line and later opens use the file that was
      ' actually found.
      dsInfo.gDSN = strDBFile                ' the file chosen instead is the source
    End If
    FileParts(strDBFile, DbDir, DbFile)

    ' Jet 4.0 opens .mdb files. The Excel 8.0 extended property is added only when the path
    ' contains ".xls", which also matches ".xlsx".
    strCnn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDBFile & ";"
    If InStr(LCase(strDBFile), ".xls") <> 0 Then
      strCnn &= ";Extended Properties=Excel 8.0;"
    End If

    Try
      Dim b As Boolean = False

      cnn = New OleDbConnection()
      cnn.ConnectionString = strCnn
      cnn.Open()
      TblofTbls = cnn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

      ' Set here as well as by the dispatcher, so calling OpenAccess directly still records the
      ' source kind.
      dsInfo.IDBTyp = ET.eDBType.Access

      b = True
      Return b

    Catch ex As Exception
      MessageBox.Show("Error opening database: " & strDBFile & vbCrLf & ex.Message, "Database open error.", _
                      MessageBoxButtons.OK)
      Return False

    Finally
      ' Runs on both the success and failure returns, so the wait cursor never stays on.
      Cursor.Current = Cursors.Default
    End Try

  End Function

  ' ***************************************************************************
  ' * Open Excel
  ' ***************************************************************************
  Public Function OpenExcel() As Boolean
    Dim ExcelFile As String = dsInfo.gDSN

    dsInfo.gCat = ""                           ' shouldn't have a catalog.
    Cursor.Current = Cursors.WaitCursor

    ' Unlike OpenAccess, a missing workbook fails without offering to browse.
    If Not FileExists(ExcelFile) Then
      MessageBox.Show("Excel File: " & ExcelFile & " was not found.", _
                      "Data Source File not found.", MessageBoxButtons.OK)
      Return False
    End If
    ' InStr finds ".xls" anywhere in the lowercased path, so both .xls and .xlsx pass this check.
    If InStr(LCase(ExcelFile), ".xls") <= 0 Then
      MessageBox.Show("File extension is: " & ExcelFile.Substring(ExcelFile.Length - 4) & vbCrLf & _
                      "Expected .xls", "Unexpected File Extension.", MessageBoxButtons.OK)
      Return False
    End If

    Dim b As Boolean = False

    FileParts(ExcelFile, DbDir, DbFile)

    ' get the Name of the current workbook
    GetWorkBookName(ExcelFile)

    ' .xlsx needs the ACE 12.0 provider with Excel 12.0, while older .xls uses Jet 4.0 with Excel
    ' 8.0. HDR=YES makes the first row the column names.
    If InStr(LCase(ExcelFile), ".xlsx") > 0 Then
      strCnn = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & ExcelFile & _
                ";Extended Properties=" & Chr(34) & "Excel 12.0;HDR=YES;" & Chr(34)
    Else
      strCnn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ExcelFile & _
              ";Extended Properties=" & Chr(34) & "Excel 8.0;HDR=YES;" & Chr(34)
    End If

    Try

      cnn = New OleDbConnection()
      cnn.ConnectionString = strCnn
      cnn.Open()

      TblofTbls = cnn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

      dsInfo.IDBTyp = ET.eDBType.Excel
      b = True

      Return b

    Catch ex As Exception
      MessageBox.Show("Error opening Excel File: " & ExcelFile & vbCrLf & ex.Message, "Data Source open error.", _
                      MessageBoxButtons.OK)

      Return False

    Finally
      Cursor.Current = Cursors.Default
    End Try

  End Function

  ''' <summary>
  ''' Starts a separate Excel instance to read the name of the first worksheet into WorkSheetName,
  ''' then quits it. OBook and OSheet are not touched.
  ''' </summary>
  Public Sub GetWorkBookName(ByRef ExcelFile As String)

    Try
      Dim ExcelApp As New Excel.Application
      Dim ExcelWorkBook As Excel.Workbook
      Dim ExcelWorkSheet As Excel.Worksheet
      ExcelApp.Workbooks.Open(ExcelFile)
      ' Item(1) is the workbook just opened, because this Excel instance was newly started with no
      ' other books.
      ExcelWorkBook = CType(ExcelApp.Workbooks.Item(1), Excel.Workbook)
      ExcelWorkSheet = CType(ExcelWorkBook.Worksheets.Item(1), Excel.Worksheet)
      WorkSheetName = ExcelWorkSheet.Name

      ExcelWorkSheet = Nothing
      ExcelWorkBook = Nothing
      ' Quit, then clearing the references and calling GC.Collect, lets the COM objects be
      ' released so the Excel process can end.
      ExcelApp.Quit()
      ExcelApp = Nothing
      GC.Collect()
    Catch ex As Exception
      MessageBox.Show("Unable to find Excel WorkSheet Name." & vbCrLf & ex.Message, _
            "WorkSheet Name.", MessageBoxButtons.OK)
    End Try

  End Sub

  ' ***************************************************************************
  ' * Open Sql Server 
  ' * the Catalog has to be set when this function is called.
  ' ***************************************************************************
  Public Function OpenSqlSvr() As Boolean

    Dim b As Boolean = False
    Dim strCnn As String

    Cursor.Current = Cursors.WaitCursor

    ' Only the exact text "Sql Server" selects user and password login. Any other value, including
    ' empty, uses Windows integrated security.
    If dsInfo.gSqlServerAuthType = "Sql Server" Then

      ' Create Connection String when Sql Server Authentication is used
      Dim sb As New System.Text.StringBuilder(300)
      sb.Append("Provider=SQLOLEDB;Password='" & dsInfo.gPwd & "';")
      sb.Append("User ID='" & dsInfo.gUsn & "';")
      ' gCat must already name the database. With an empty catalog the server's default database
      ' for the login is used.
      sb.Append("Initial Catalog=" & dsInfo.gCat)
      sb.Append(";Data Source=" & dsInfo.gDSN)
      strCnn = sb.ToString

    Else

      ' Create Connection String when Windows Authentication is used.
      strCnn = "Provider=SQLOLEDB;Data Source=" & dsInfo.gDSN & _
              ";Initial Catalog=" & dsInfo.gCat & _
              ";Integrated Security=SSPI;"

    End If

    Try
      cnn = New OleDbConnection(strCnn)
      cnn.Open()
      dsInfo.IDBTyp = ET.eDBType.SqlServer

      ' Read after IDBTyp is set. If this call throws, IDBTyp already says SqlServer even though
      ' False is returned.
      TblofTbls = cnn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
      b = True

    Catch ex As Exception
      MessageBox.Show("Error opening database: " & dsInfo.gDSN & vbCrLf & ex.Message, "Database open error.", _
                         MessageBoxButtons.OK)
      b = False

    Finally
      Cursor.Current = Cursors.Default
    End Try
    Return b

  End Function
  
  ' ***************************************************************************
  ' * Open Oracle File
  ' ***************************************************************************

  Public Function OpenOracle() As Boolean

    Dim strCnn As String = "Provider=MSDAORA;" & _
                            "Data Source=" & dsInfo.gDSN & _
                            ";User Id=" & dsInfo.gUsn & _
                            ";Password=" & dsInfo.gPwd & "; "

    Cursor.Current = Cursors.WaitCursor

    Try
      Dim b As Boolean = False

      ' Open the database.
      cnn = New OleDbConnection()
      cnn.ConnectionString = strCnn
      cnn.Open()

      ' The second restriction is the schema, so only tables owned by schema "PROD" are listed.
      TblofTbls = cnn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, _
                    "PROD", Nothing, "TABLE"})

      dsInfo.IDBTyp = ET.eDBType.Oracle
      b = True
      Return b

    Catch ex As Exception
      MessageBox.Show("Error opening database: " & dsInfo.gDSN & vbCrLf & ex.Message, _
                      "Database open error.", MessageBoxButtons.OK)

      ' Shown after every Oracle open failure, whatever its cause, as a second dialog.
      MessageBox.Show("Reading an Oracle Database requires the '.net Framework 4' be installed " &
                      "and not just the '.net Framework 4 Client Profile'." & vbCrLf & vbCrLf &
                      "Check to see if that the '.net Framework 4' is installed.")

      Return False

    Finally
      Cursor.Current = Cursors.Default
    End Try

  End Function
  ' ***************************************************************************
  ' * Open MySQL Database
  ' ***************************************************************************

  Public Function OpenMySql() As Boolean


    ' The connection string is fixed here. None of dsInfo's server, user or password fields are
    ' used on this path.
    Cursor.Current = Cursors.WaitCursor

    ' Open the MySql Database.
    Dim strCnn As String = "Provider=MySqlProv;" & _
                     "Data Source=MDADb1;" & _
                     "User Id=root@localhost; Password=YOUR_PASSWORD;"

    Try
      Dim b As Boolean

      ' Open the database
      cnn = New OleDbConnection(strCnn)
      cnn.Open()
      dsInfo.IDBTyp = ET.eDBType.MySql

      TblofTbls = cnn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() _
                  {Nothing, Nothing, Nothing, "TABLE"})
      b = True
      Return b

    Catch ex As Exception
      MessageBox.Show("Error opening database: " & dsInfo.gDSN & vbCrLf & ex.Message, "Database open error.", _
                      MessageBoxButtons.OK)
      Return False

    Finally
      Cursor.Current = Cursors.Default
    End Try

  End Function


End Class
End Namespace

Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports ADOX
Imports ADODB
Imports System.Reflection

''' <summary>
''' Each connection, command and reader goes through the shared Cnn, Cmd and Dr fields, so a method
''' that opens a new reader or connection replaces whatever another method left there. IDatabaseType
''' 1 selects Access and any other value selects SQL Server; IAuthType 1 selects integrated security
''' and any other value selects a user name and password.
''' </summary>
Public Class clsDatabase
    Private Const MaxDim = 7
    Public Cnn As OleDbConnection
    Public Cmd As OleDbCommand
    Public Dr As OleDbDataReader
    Public DBI As New clsDBAccessInfo
  
    Public NDim As Integer
    ''' <summary>
    ''' Titles are stored from index 1 upward, so indexes 0 to MaxDim + 1 give room for eight
    ''' dimension titles.
    ''' </summary>
    Public DimTit(MaxDim + 1) As String
    Public DimTables() As clsDimTable
    Public NumTable As clsNumbersTable
    Public CalcTables As clsCalculationsTables
    Public bOpen As Boolean = False
    Public fShwStat As frmShwStat
    Public NOutRecs As Integer
    Public IDBSize As Integer
    ''' <summary>
    ''' Per-dimension counts sized 0 to MaxDim.
    ''' </summary>
    Public NElmt(MaxDim) As Integer

    ''' <summary>
    ''' Only the file or database name and the type go into DBI here; server and login fields keep
    ''' whatever clsDBAccessInfo starts with.
    ''' </summary>
    Public Sub New(IDBTypeAccessSqlI As Integer, DatabaseNameI As String)
        DBI.strDbFile = DatabaseNameI
        DBI.IDatabaseType = IDBTypeAccessSqlI
    End Sub
    Public Sub New(DBI As clsDBAccessInfo)
        DBI.Copy(Me.DBI)
    End Sub
    ''' <summary>
    ''' For Access the name is the file path, so callers can pass it to file routines; for SQL
    ''' Server it is the catalog name.
    ''' </summary>
    Public ReadOnly Property DatabaseName() As String
        Get
            If DBI.IDatabaseType = 1 Then Return DBI.strDbFile  'Access
            Return DBI.strDatabase
        End Get
    End Property

    ''' <summary>
    ''' Builds the provider string for the configured type and opens Cnn on it. On any failure the
    ''' user sees a message and the result is False, so callers only need to check the Boolean.
    ''' </summary>
    Public Function Connect() As Boolean
        Dim cnstr As String = ""
        Try

            If DBI.IDatabaseType = 1 Then   'Access
                cnstr = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                            "Data Source=" & DBI.strDbFile & ";"
            Else            'Sql Server

                If DBI.IAuthType = 1 Then 'Integrated
                    cnstr = "Provider=SQLOLEDB;" & _
                    "Server=" & DBI.strServer & ";database=" & DBI.strDatabase & ";Integrated Security=SSPI;"
                Else                                    'Sql
                    cnstr = "Provider=SQLOLEDB;" & _
                    "Server=" & DBI.strServer & ";uid=" & DBI.strUsername & ";pwd=" & DBI.strPassword & ";database=" & DBI.strDatabase
                End If
            End If
            ' Closes and disposes any earlier connection before it is replaced, so it is not left
            ' open.
            If Cnn IsNot Nothing Then Cnn.Close() : Cnn.Dispose()
            Cnn = New OleDbConnection(cnstr)
            Cnn.Open()
            Return True
        Catch
            MessageBox.Show("Error opening/connecting with Database: " & DatabaseName)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Access checks for the file on disk. SQL Server queries sys.databases through a connection to
    ''' master; an unreachable server or a failed query also yields False.
    ''' </summary>
    Public Function DbExists() As Boolean
        Dim bExists As Boolean = False
        If DBI.IDatabaseType = 1 Then   'Access
            ' AddExt is called with ".mdb" on strDbFile before the file check.
            GSubs.AddExt(DBI.strDbFile, ".mdb", 1)
            Return GSubs.FileExists(DBI.strDbFile)
        End If
        Dim scnct As String
        If DBI.IAuthType = 1 Then   'Integrated
            scnct = "Provider=SQLOLEDB;" & _
           "Server=" & DBI.strServer & ";Initial Catalog=master;Integrated Security=SSPI;"
        Else
            scnct = "Provider=SQLOLEDB;" & _
           "Server=" & DBI.strServer & ";uid=" & DBI.strUsername & ";pwd=" & DBI.strPassword & ";database=master"
        End If
        Try
            ' Cnn now points at master, not at the target database, so a caller that needs the new
            ' database has to call Connect afterwards, as Create does.
            Cnn = New OleDbConnection(scnct)
            Cnn.Open()
            ' Single quotes in the name are doubled so the name stays inside the string literal.
            Dim strSql As String = "select * from sys.databases where name = '" & Replace(DBI.strDatabase, "'", "''") & "' "
            Dr = GenGetReader(strSql)
            bExists = Dr.HasRows
            Dr.Close()
            Return bExists
        Catch
            Return False
        Finally
        End Try
    End Function
    '----------------------------------------------------------------
    ' Create
    '----------------------------------------------------------------
    Private Function CreateAccessDatabase() As Boolean
        ' Only catDatabase is used; ADOX Catalog.Create writes a new empty Jet database file at
        ' DatabaseName.
        Dim cnt As New ADODB.Connection
        Dim rstIndexes As New ADODB.Recordset
        Dim rstDetails As New ADODB.Recordset
        Dim catDatabase As New ADOX.Catalog
        Dim ConnectString As String
        ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
            "Data Source=" & DatabaseName & ";"
        Try
            catDatabase.Create(ConnectString)
        Catch e As Exception
            MessageBox.Show("Problem Creating Database: " & DatabaseName & vbCrLf & vbCrLf & _
                            e.Message & vbCrLf & vbCrLf & "Try another database name.")
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Connects to master, counts databases with this name, offers to drop an existing one, then
    ''' issues CREATE DATABASE. Every failure shows a message and returns False, except a failed
    ''' count, which reaches the create step.
    ''' </summary>
    Public Function CreateSSDatabase() As Boolean   'Create a SqlServer database

        Dim [cStr] As String
        Dim iNum As Integer
        Try
            If DBI.IAuthType = 1 Then   'Integrated
                [cStr] = _
                "Server=" & DBI.strServer & ";Initial Catalog=master;Integrated Security=SSPI;Provider=SQLOLEDB;"
            Else
                [cStr] = "Server=" & DBI.strServer & ";uid=" & DBI.strUsername & ";pwd=" & DBI.strPassword & _
                       ";database=master;Provider=SQLOLEDB;" 'works
            End If
            If Cnn IsNot Nothing Then Cnn.Close() : Cnn.Dispose()
            Cnn = New OleDbConnection([cStr])
            Cnn.Open()

            'Check that Database does not already exist
            [cStr] = "USE master SELECT Count(*) FROM sys.databases WHERE [name]='" & Replace(DatabaseName, "'", "''") & "'"
            ' GenScalerSql shows its own message and returns 0 when the query fails, so iNum is 0
            ' and no overwrite prompt appears.
            iNum = GenScalerSql([cStr])
        Catch ex As Exception
            MsgBox("There was a problem checking for the old database: " & DatabaseName & vbCrLf & vbCrLf _
                                & ex.Message _
                               , MsgBoxStyle.Information, "Database Overwrite Problem.")
            Return False
        End Try
        If iNum > 0 Then
            Dim iResult As Integer
            iResult = MsgBox(DatabaseName & " already exists." & vbCrLf & vbCrLf _
                            & "Overwrite it?", MsgBoxStyle.YesNoCancel Or vbQuestion, "Overwrite the Sql Server Database?")
            ' Both No and Cancel leave the existing database untouched.
            If iResult = vbNo Or iResult = vbCancel Then Return False
            Try
                ' Closing brackets in the name are doubled so the name stays one bracketed
                ' identifier.
                [cStr] = "DROP DATABASE [" & Replace(DatabaseName, "]", "]]") & "]"
                GenNonQuerySql([cStr])
            Catch ex As Exception
                MsgBox("There was a problem deleting the old database: " & DatabaseName & vbCrLf & vbCrLf _
                                    & ex.Message _
                                   , MsgBoxStyle.Information, "Database Overwrite Problem.")
                Return False
            End Try
        End If

        Try
            [cStr] = "CREATE DATABASE [" & Replace(DatabaseName, "]", "]]") & "]"
            GenNonQuerySql([cStr])
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Fills dt with the names of the server's user databases, sorted by name. Cnn is closed and
    ''' disposed in every case, so Connect must be called again before any other query.
    ''' </summary>
    Public Function GetSSDatabasesTable(ByRef dt As DataTable) As Boolean
        Dim bOK As Boolean = False
        Dim [cStr] As String
        If DBI.IAuthType = 1 Then   'Integrated
            [cStr] = "Provider=SQLOLEDB;" & _
           "Server=" & DBI.strServer & ";Integrated Security=SSPI;"
        Else
            [cStr] = "Provider=SQLOLEDB;" & _
           "Server=" & DBI.strServer & ";uid=" & DBI.strUsername & ";pwd=" & DBI.strPassword & ";"
        End If
        Try
            Cnn = New OleDbConnection([cStr])
            Cnn.Open()
            Dim strSql As String = "select * from sys.databases "
            ' The dbid > 4 filter skips the four system databases (master, tempdb, model, msdb).
            strSql = "SELECT [name] FROM master.dbo.sysdatabases WHERE dbid > 4 order by [name]"
            dt = GetTab(strSql, "Dbs")
            Return True
        Catch
            Return False
        Finally
            Cnn.Close()
            Cnn.Dispose()
        End Try
    End Function

 
    ''' <summary>
    ''' Code 1 is the only code handled; it gives Text for Access and Varchar for SQL Server. Any
    ''' other code shows a message and returns "?".
    ''' </summary>
    Public Function DataType(ByVal IDataType As Integer) As String
        If DBI.IDatabaseType = 1 Then  'Access
            Select Case IDataType
                Case 1 : Return "Text"
            End Select
        Else                                    'Sql Server
            Select Case IDataType
                Case 1 : Return "Varchar"
            End Select
        End If
        MessageBox.Show("Bad Data Type")
        Return "?"
    End Function
    Public Function Create(NDim As Integer, DimTit() As String, NAtr() As Integer, _
                           AtributesColumns(,) As String) As Boolean
        ReDim DimTables(NDim)
        Dim A() As String

        ' For SQL Server this leaves Cnn on master, so the DROP run by DBDelete works on a
        ' database the connection is not using.
        If DbExists() Then  'Sql Server
            If MessageBox.Show("Database Already Exists." & vbCrLf & vbCrLf & _
                            "Do you want to overwrite the database?", "Database Already Exists.", _
                MessageBoxButtons.YesNo) = DialogResult.No Then Return False
            If Not DBDelete() Then
                MessageBox.Show("There was a problem deleting Database:" & DatabaseName & vbCrLf & vbCrLf & _
                                "Folder may be protected.  Please try a different folder and/or database name.", "Database Deletion problem.")
                Return False
            End If
        End If

        UpdateStatusText("Create Database...", 1)
        Cursor.Current = Cursors.WaitCursor
        If DBI.IDatabaseType = 1 Then  'Access  
            ' The server-side branch checks again for an existing database and can prompt a second
            ' time before creating it.
            If Not CreateAccessDatabase() Then Return False
        Else
            If Not CreateSSDatabase() Then
                Return False
            End If
        End If

        ' Reconnects to the new database, because every table below is created through Cnn.
        If Not Connect() Then Return False
        Dim sql As String

        'Dimension Table
        sql = "CREATE TABLE [Dimensions] ([Value] " & DataType(1) & "(50))"
        ' Dimensions has a single Value column with one row per dimension title. Open reads these
        ' rows back in order, so row order sets the dimension numbering.
        GenNonQuerySql(sql)
        For I As Integer = 1 To NDim
            sql = "INSERT INTO [Dimensions] VALUES ('" & Replace(DimTit(I), "'", "''") & "')"
            GenNonQuerySql(sql)
        Next

        '==========================================
        'Dimensions
        '==========================================
        For I As Integer = 1 To NDim
            DimTables(I) = New clsDimTable(Me, DimTit(I))
            ' A is indexed from 1 like NAtr. For example, NAtr(2) = 4 makes A(1) to A(4) from
            ' AtributesColumns(2, 1) to (2, 4).
            ReDim A(NAtr(I))
            For J As Integer = 1 To NAtr(I)
                A(J) = AtributesColumns(I, J)
            Next
            DimTables(I).Create(NAtr(I), A)
        Next

        '-------------------------------------------------
        'Numbers Table
        '-------------------------------------------------
        NumTable = New clsNumbersTable(Me)
        NumTable.Create(DimTit, NDim)

        '-------------------------------------------------
        'Calculations Marker Table
        '-------------------------------------------------
        CalcTables = New clsCalculationsTables(Me)
        CalcTables.Create()
        Cursor.Current = Cursors.Default

        Return True
    End Function
    'Uses the fshowstat form to displa ythe database creation progress 
    Public Function UpdateStatusForm(ICnt As Integer, NCnt As Integer) As Boolean
        If ICnt > NCnt Then ICnt = NCnt
        Dim l As Integer
        If NCnt > 0 Then l = CSng(ICnt) / NCnt * 1000
        Dim Pct As Double = l / 10
        If fShwStat Is Nothing Then LoadStatusForm()
        fShwStat.HScroll1.Value = Pct
        fShwStat.lblNumCopied.text = ICnt.ToString
        fShwStat.lblPercentComplete.Text = Pct.ToString
        fShwStat.Refresh()
        ' DoEvents lets the form repaint and handle clicks while a long loop runs on the UI
        ' thread.
        Application.DoEvents()
        Return fShwStat.INTERUPT
    End Function
    Public Sub UpdateStatusText(sTxt As String, NCnt As Integer)
        ' Any error from the form is discarded, so a status update cannot stop database work.
        Try
            If fShwStat Is Nothing Then LoadStatusForm()
            fShwStat.SS.Items("lblStatus").Text = sTxt
            fShwStat.lblNumRecs.text = NCnt.ToString
            fShwStat.Show()
        Catch ex As Exception

        End Try
    End Sub
    '-----------------------------------------------------------------------------
    ' LoadStatus 
    '-----------------------------------------------------------------------------
    Public Sub LoadStatusForm()
        fShwStat = New frmShwStat
        ' Integer division is used. For example, NOutRecs 10000 gives 10000 * 8 \ 1000 + 176 =
        ' 256, shown as "256k".
        IDBSize = NOutRecs * 8 \ 1000 + 176
        fShwStat.lblDiskSpace.Text = IDBSize & "k"
        fShwStat.lblNumRecs.text = 1
    End Sub
    Public Sub CloseStatusForm()
        fShwStat.HScroll1.Value = 100
        fShwStat.Close()
        fShwStat.Dispose()
    End Sub

    '-----------------------------------------------------------------------------
    ' Open
    '-----------------------------------------------------------------------------
    Public Function Open() As Boolean
        ' On success TableExists leaves Dr open on every row of Dimensions, which the loop below
        ' reads.
        If Not TableExists("Dimensions") Then
            MsgBox("Database is not an MDA Database: " & vbCrLf & vbCrLf & DatabaseName & vbCrLf & vbCrLf & _
                   "Missing Dimensions Table", MsgBoxStyle.Information, "Problem with Database.")
            Return False
        End If

        NDim = 0
        While Dr.Read
            NDim += 1
            DimTit(NDim) = Dr!Value
            ' These two titles are refused so no dimension can share a name reserved for
            ' calculations.
            If DimTit(NDim) = "MDA_Calculations" Or DimTit(NDim) = "MDA_Calculations_Agg" Then
                MsgBox(DimTit(NDim) & " is a reserved word and cannot be used as a Dimension title." & vbCrLf & _
                       DimTit(NDim) & " Dimension Title Found.", MsgBoxStyle.Information, "Problem with Database.")
                Dr.Close()
                Return False
            End If


        End While
        Dr.Close()

        ReDim DimTables(NDim)

        'Load Dimensions
        For I As Integer = 1 To NDim
            DimTables(I) = New clsDimTable(Me, DimTit(I))
        Next

        NumTable = New clsNumbersTable(Me)
        CalcTables = New clsCalculationsTables(Me)
        bOpen = True
        Return True

    End Function
    Public Sub Close()
        Cnn.Close()
        Cnn.Dispose()
        bOpen = False
    End Sub

    '***********************************************************************************
    ' Errors
    '***********************************************************************************
    Public Function TableExists(ByVal Tbl As String) As Boolean
        Try
            Dim Sql As String
            Sql = "Select * from " & Tbl
            Cmd = New OleDbCommand(Sql, Cnn)
            Dr = Cmd.ExecuteReader()
        Catch
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Selects the column from the table and reports whether the query ran; Dr is left open on the
    ''' result.
    ''' </summary>
    Public Function ColumnExists(ByVal Clm As String, ByVal Tbl As String) As Boolean
        Dim strSql As String
        strSql = "Select [" & Clm & "] from [" & Tbl & "]"
        Try
            Cmd = New OleDbCommand(strSql, Cnn)
            Dr = Cmd.ExecuteReader()
        Catch
            Return False
        End Try
        Return True
    End Function
    Public Function DBDelete() As Boolean   'Delete database
        Try
            If DBI.IDatabaseType = 1 Then  'Access  
                ' The connection is closed before deleting, because an open connection keeps the
                ' database file in use.
                If Not Cnn Is Nothing Then Close()

                File.Delete(DatabaseName)
                Return True
            End If
            'Option 1:  Drop the database
            GenNonQuerySql("Drop Database [" & Replace(DBI.strDatabase, "]", "]]") & "]")
            Return True
        Catch
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Works through its own SqlClient connection to master and leaves the shared Cnn as it was.
    ''' Connect and drop failures are reported in separate messages.
    ''' </summary>
    Public Function DBSSDelete() As Boolean
        Dim Cmd As SqlCommand
        Dim Cn As SqlConnection
        Dim [cStr] As String
        Try
            If DBI.IAuthType = 1 Then   'Integrated
                [cStr] = _
                "Server=" & DBI.strServer & ";Initial Catalog=master;Integrated Security=SSPI;"
            Else
                [cStr] = "Server=" & DBI.strServer & ";uid=" & DBI.strUsername & ";pwd=" & DBI.strPassword & _
                       ";database=master"
            End If
            Cn = New SqlConnection([cStr])
            Cn.Open()
        Catch ex As Exception
            MsgBox("There was a problem connecting with the server: " & DBI.strServer & vbCrLf & vbCrLf _
                     & ex.Message _
                    , MsgBoxStyle.Information, "Database Overwrite Problem.")
            Return False
        End Try

        Try
            [cStr] = "DROP DATABASE [" & Replace(DBI.strDatabase, "]", "]]") & "]"
            Cmd = New SqlCommand([cStr], Cn)
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("There was a problem deleting the old database: " & DBI.strDatabase & vbCrLf & vbCrLf _
                     & ex.Message _
                    , MsgBoxStyle.Information, "Database Overwrite Problem.")
            Return False
        Finally
            ' The Finally runs only after Cn has opened, because a failed open returns in the
            ' first Catch.
            Cmd = Nothing
            Cn.Close()
            Cn.Dispose()
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Returns the row count from ExecuteNonQuery. After showing the error it rethrows, so a
    ''' caller's Try block still sees the failure.
    ''' </summary>
    Public Function GenNonQuerySql(ByVal Sql As String) As Integer
        Dim Cmd As New OleDbCommand(Sql, Cnn)
        Cmd.CommandText = Sql

        Dim Num As Integer
        Try
            Num = Cmd.ExecuteNonQuery()
            Cmd.Dispose()
        Catch ex As Exception
            MessageBox.Show("Error in sql command: " & ex.Message, "Sql Error.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw    ' the callers' own Catch blocks report the failure
        End Try
        Return Num
    End Function
    ''' <summary>
    ''' Converts the first column of the first row to Integer. Unlike GenNonQuerySql it does not
    ''' rethrow: on error it shows a message and returns 0.
    ''' </summary>
    Public Function GenScalerSql(ByVal Sql As String) As Integer
        Dim Cmd As New OleDbCommand(Sql, Cnn)
        Cmd.CommandText = Sql
        Dim Num As Integer
        Try
            Num = CInt(Cmd.ExecuteScalar())
            Cmd.Dispose()
        Catch ex As Exception
            MessageBox.Show("Error in sql command: " & ex.Message, "Sql Error.", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Num
    End Function
    ''' <summary>
    ''' Returns Nothing when the query fails, with the message shown only if bInform is True. The
    ''' caller owns the reader and must close it before Cnn runs another reader.
    ''' </summary>
    Public Function GenGetReader(ByVal Sql As String, Optional ByVal bInform As Boolean = True) As OleDbDataReader
        Dim ReturnDataReader As OleDbDataReader = Nothing
        Dim cmd1 As New OleDbCommand(Sql, Cnn)
        Try
            ReturnDataReader = cmd1.ExecuteReader()
            cmd1.Dispose()
        Catch ex As Exception
            If bInform Then MessageBox.Show("Error in sql command: " & ex.Message)
        End Try
        Return ReturnDataReader
    End Function
    Public Function GetDS(strQry As String, setName As String) As DataSet
        ' Fill opens Cnn itself if it is closed and puts it back in that state afterwards.
        Dim myAdapter = New OleDbDataAdapter(strQry, Cnn)
        Dim ds As New DataSet
        myAdapter.Fill(ds, setName)
        Return ds
    End Function
    ''' <summary>
    ''' Gives the first filled table, or Nothing if the query produced none; setName becomes that
    ''' table's name.
    ''' </summary>
    Public Function GetTab(strQry As String, setName As String) As DataTable
        Dim myAdapter = New OleDbDataAdapter(strQry, Cnn)
        Dim ds As New DataSet
        Dim dt As DataTable = Nothing
        myAdapter.Fill(ds, setName)
        If ds.Tables.Count > 0 Then dt = ds.Tables(0)
        ds.Dispose()
        myAdapter.Dispose()
        Return dt
    End Function

End Class

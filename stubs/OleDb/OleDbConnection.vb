' Stand-in for System.Data.OleDb.OleDbConnection with the Windows OLE DB providers behind it:
' Jet 4.0 / ACE 12.0 on a database file (an SQLite file at Data Source), their Excel ISAM
' (Extended Properties=Excel ...: the workbook loaded into an in-memory SQLite database),
' SQLOLEDB (handed on to System.Data.SqlClient) and MSDAORA (one SQLite file per Data Source
' name in the folder that ETR_ORACLE_DIR names).
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.IO
Imports Mono.Data.Sqlite

Namespace System.Data.OleDb

    Public NotInheritable Class OleDbConnection
        Inherits DbConnection

        Private m_strCnn As String = ""
        Friend Inner As DbConnection        'the connection doing the work (SqliteConnection or SqlConnection)
        Friend bSqlite As Boolean           'Jet / ACE / Excel / MSDAORA: the Jet SQL is translated for SQLite
        Friend MainReader As OleDbDataReader    'SQLOLEDB: the reader holding Inner
        Private m_strSqlCnn As String

        Public Sub New()
        End Sub
        Public Sub New(ByVal connectionString As String)
            m_strCnn = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return m_strCnn
            End Get
            Set(ByVal value As String)
                m_strCnn = If(value, "")
            End Set
        End Property
        Public Overrides ReadOnly Property Database As String
            Get
                Return If(Inner Is Nothing, "", Inner.Database)
            End Get
        End Property
        Public Overrides ReadOnly Property DataSource As String
            Get
                Return CnnValue("Data Source")
            End Get
        End Property
        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return If(Inner Is Nothing, "", Inner.ServerVersion)
            End Get
        End Property
        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(Inner Is Nothing, ConnectionState.Closed, Inner.State)
            End Get
        End Property
        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Inner.ChangeDatabase(databaseName)
        End Sub

        ' The value of a key of the OLE DB connection string ("" when absent).
        Private Function CnnValue(ByVal ParamArray Keys() As String) As String
            Dim Csb As New DbConnectionStringBuilder()
            Csb.ConnectionString = m_strCnn
            For Each K As String In Keys
                If Csb.ContainsKey(K) Then Return CStr(Csb(K)).Trim()
            Next
            Return ""
        End Function

        ' A file path of the connection string as the native SQLite library wants it.
        Friend Shared Function FilePath(ByVal strPath As String) As String
            If Path.DirectorySeparatorChar = "/"c Then strPath = strPath.Replace("\"c, "/"c)
            Return strPath
        End Function

        Public Overrides Sub Open()
            If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
            Dim strProv As String = CnnValue("Provider").ToUpperInvariant()
            Dim strSrc As String = CnnValue("Data Source")
            bSqlite = True
            If strProv.StartsWith("MICROSOFT.JET.OLEDB") OrElse strProv.StartsWith("MICROSOFT.ACE.OLEDB") Then
                strSrc = FilePath(strSrc)
                If Not File.Exists(strSrc) Then Throw New OleDbException("Could not find file '" & strSrc & "'.")
                Dim strExt As String = CnnValue("Extended Properties")
                If strExt.ToUpperInvariant().Contains("EXCEL") Then
                    Inner = ExcelIsam.Load(strSrc, Not strExt.ToUpperInvariant().Replace(" ", "").Contains("HDR=NO"))
                    Return
                End If
                Inner = SqliteFile(strSrc)
            ElseIf strProv.StartsWith("MSDAORA") OrElse strProv.StartsWith("ORAOLEDB") Then
                Dim strFile As String = Path.Combine(OracleDir(), strSrc & ".db")
                If Not File.Exists(strFile) AndAlso Directory.Exists(OracleDir()) Then      'service names are not case sensitive
                    strFile = If(Directory.GetFiles(OracleDir(), "*.db").FirstOrDefault(Function(F) String.Equals(Path.GetFileName(F), strSrc & ".db", StringComparison.OrdinalIgnoreCase)), strFile)
                End If
                If strSrc = "" OrElse Not File.Exists(strFile) Then Throw New OleDbException("ORA-12154: TNS:could not resolve the connect identifier specified (" & strFile & ")")
                Inner = SqliteFile(strFile)
            ElseIf strProv.StartsWith("SQLOLEDB") OrElse strProv.StartsWith("SQLNCLI") OrElse strProv.StartsWith("MSOLEDBSQL") Then
                bSqlite = False
                m_strSqlCnn = SqlClientString()
                Inner = New SqlConnection(m_strSqlCnn)
                Inner.Open()
            Else
                Throw New InvalidOperationException("The '" & CnnValue("Provider") & "' provider is not registered on the local machine.")
            End If
        End Sub

        Private Shared Function SqliteFile(ByVal strFile As String) As DbConnection
            Dim Csb As New SqliteConnectionStringBuilder()
            Csb.DataSource = strFile
            Csb.Version = 3
            Csb.FailIfMissing = True                'never make a new file where the provider expects one
            Dim Cn As New SqliteConnection(Csb.ConnectionString)
            Cn.Open()
            Return Cn
        End Function

        ' Folder of the Oracle stand-in: one SQLite file <Data Source>.db per data source name.
        Friend Shared Function OracleDir() As String
            Dim strDir As String = Environment.GetEnvironmentVariable("ETR_ORACLE_DIR")
            If String.IsNullOrEmpty(strDir) Then strDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".etr", "oracle")
            Return strDir
        End Function

        ' The connection a command runs on. While a reader holds a SqlClient connection, SQLOLEDB runs
        ' further commands on a connection of their own, to the same database.
        Friend Function CommandConnection() As DbConnection
            If bSqlite OrElse MainReader Is Nothing OrElse MainReader.IsClosed Then Return Inner
            Dim Cn As New SqlConnection(m_strSqlCnn)
            Cn.Open()
            If Inner.Database <> "" AndAlso Cn.Database <> Inner.Database Then Cn.ChangeDatabase(Inner.Database)
            Return Cn
        End Function

        ' The SqlClient connection string equivalent to the SQLOLEDB one.
        Private Function SqlClientString() As String
            Dim Sb As New SqlConnectionStringBuilder()
            Sb.DataSource = CnnValue("Data Source", "Server", "Address", "Addr", "Network Address")
            Sb.InitialCatalog = CnnValue("Initial Catalog", "Database")
            Dim strIs As String = CnnValue("Integrated Security", "Trusted_Connection").ToUpperInvariant()
            If strIs = "SSPI" OrElse strIs = "TRUE" OrElse strIs = "YES" Then
                Sb.IntegratedSecurity = True
            Else
                Sb.UserID = CnnValue("User ID", "UID", "User")
                Sb.Password = CnnValue("Password", "PWD")
            End If
            Dim strTo As String = CnnValue("Connect Timeout", "Connection Timeout")
            If strTo <> "" Then Sb.ConnectTimeout = CInt(strTo)
            Return Sb.ConnectionString
        End Function

        Public Overrides Sub Close()
            If Inner Is Nothing Then Return
            MainReader = Nothing
            Inner.Close()
            Inner.Dispose()
            Inner = Nothing
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            Return Inner.BeginTransaction(isolationLevel)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function

        ' Schema rowsets: only Tables is asked for. Restrictions: {catalog, schema, table name, table type}.
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            If State <> ConnectionState.Open Then Throw New InvalidOperationException("GetOleDbSchemaTable requires an open and available Connection.")
            If schema <> OleDbSchemaGuid.Tables Then Throw New ArgumentException("The schema rowset " & schema.ToString() & " is not supported.")
            Dim R(3) As String
            If restrictions IsNot Nothing Then
                For I As Integer = 0 To Math.Min(3, restrictions.Length - 1)
                    If restrictions(I) IsNot Nothing AndAlso Not IsDBNull(restrictions(I)) Then R(I) = CStr(restrictions(I))
                Next
            End If
            Dim Dt As New DataTable("Tables")
            For Each strCol As String In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE"}
                Dt.Columns.Add(strCol, GetType(String))
            Next
            Dim Cmd As DbCommand = Inner.CreateCommand()
            If bSqlite Then
                Cmd.CommandText = "SELECT NULL, NULL, name, type FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%'"
            Else
                Cmd.CommandText = "SELECT TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, TABLE_TYPE FROM INFORMATION_SCHEMA.TABLES"
            End If
            Using Rdr As DbDataReader = Cmd.ExecuteReader()
                While Rdr.Read()
                    Dim V(3) As Object
                    For I As Integer = 0 To 3
                        V(I) = If(Rdr.IsDBNull(I), CObj(DBNull.Value), CObj(Rdr.GetValue(I).ToString()))
                    Next
                    V(3) = If(V(3).ToString().ToUpperInvariant() = "VIEW", "VIEW", "TABLE")    'BASE TABLE, table
                    If bSqlite AndAlso R(1) IsNot Nothing Then V(1) = R(1)     'SQLite has no schemas: the one asked for
                    Dim bOk As Boolean = True
                    For I As Integer = 0 To 3
                        If R(I) IsNot Nothing AndAlso Not String.Equals(R(I), V(I).ToString(), StringComparison.OrdinalIgnoreCase) Then bOk = False
                    Next
                    If bOk Then Dt.Rows.Add(V)
                End While
            End Using
            Dt.DefaultView.Sort = "TABLE_TYPE, TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME"
            Dt = Dt.DefaultView.ToTable("Tables")
            Return Dt
        End Function
    End Class

    ' Stand-in for System.Data.OleDb.OleDbSchemaGuid: the schema rowsets asked for.
    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    ' Stand-in for System.Data.OleDb.OleDbException: the errors the providers raise.
    Public NotInheritable Class OleDbException
        Inherits DbException
        Public Sub New(ByVal message As String, Optional ByVal inner As Exception = Nothing)
            MyBase.New(message, inner)
        End Sub
    End Class

End Namespace

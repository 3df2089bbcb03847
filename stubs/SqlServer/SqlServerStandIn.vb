' Stand-in for Microsoft SQL Server, which the machines running the suite lack: a small TDS server on 127.0.0.1
' for Mono's System.Data.SqlClient (and so for the OleDb stand-in's SQLOLEDB). Each database is one SQLite file
' <name>.sqlite in the data folder; 'master' lists them (sys.databases, master.dbo.sysdatabases) and the T-SQL
' the suite sends is turned into SQLite. SQL Server logins only: a Windows login needs a Windows domain.
' Settings (environment): ETR_SQLSERVER_PORT (default 1433), ETR_SQLSERVER_DIR (default ~/.etr/sqlserver).
' Start: mono bin/Debug/SqlServerStandIn.exe
Module TdsServer
    Public strDataDir As String
    Public ReadOnly oDbLock As New Object   ' one statement at a time over all sessions
    Private ReadOnly dicCnn As New Dictionary(Of String, SqliteConnection)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly SysDbs() As String = {"master", "tempdb", "model", "msdb"}
    Private ISpid As Integer = 50

    Sub Main()
        Dim strPort As String = Environment.GetEnvironmentVariable("ETR_SQLSERVER_PORT")
        strDataDir = Environment.GetEnvironmentVariable("ETR_SQLSERVER_DIR")
        If String.IsNullOrEmpty(strDataDir) Then strDataDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".etr", "sqlserver")
        Directory.CreateDirectory(strDataDir)
        Dim Lsn As New TcpListener(IPAddress.Loopback, If(String.IsNullOrEmpty(strPort), 1433, CInt(strPort)))
        Try
            Lsn.Start()
        Catch ex As SocketException
            Console.WriteLine("SQL Server stand-in: " & Lsn.LocalEndpoint.ToString & " is in use (" & ex.Message & ").")
            Environment.Exit(1)
        End Try
        Console.WriteLine("SQL Server stand-in listening on " & Lsn.LocalEndpoint.ToString & ", databases in " & strDataDir)
        Do
            Dim Ses As New clsTdsSession(Lsn.AcceptTcpClient(), Interlocked.Increment(ISpid))
            Dim Thr As New Thread(AddressOf Ses.Run)
            Thr.IsBackground = True
            Thr.Start()
        Loop
    End Sub

    ' The file of database strDb, its name matched ignoring case; the system databases always have one.
    Public Function DbFile(ByVal strDb As String) As String
        For Each f As String In Directory.GetFiles(strDataDir, "*.sqlite")
            If String.Equals(Path.GetFileNameWithoutExtension(f), strDb, StringComparison.OrdinalIgnoreCase) Then Return f
        Next
        If Array.IndexOf(SysDbs, strDb.ToLower) >= 0 Then Return Path.Combine(strDataDir, strDb.ToLower & ".sqlite")
        Return Nothing
    End Function

    ' The open SQLite connection of a database, with INFORMATION_SCHEMA as temporary views.
    Public Function GetCnn(ByVal strDb As String) As SqliteConnection
        Dim Cnn As SqliteConnection = Nothing
        If dicCnn.TryGetValue(strDb, Cnn) Then Return Cnn
        Dim f As String = DbFile(strDb)
        If f Is Nothing Then Throw New TdsError(911, "Database '" & strDb & "' does not exist. Make sure that the name is entered correctly.")
        Cnn = New SqliteConnection("Data Source=" & f & ";Version=3")
        Cnn.Open()
        Dim strCat As String = "'" & Path.GetFileNameWithoutExtension(f).Replace("'", "''") & "' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, "
        ExecSql(Cnn, "PRAGMA synchronous=OFF; " &
            "CREATE TEMP VIEW IS_TABLES AS SELECT " & strCat & "name AS TABLE_NAME, CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE " &
            "FROM main.sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite%'; " &
            "CREATE TEMP VIEW IS_COLUMNS AS SELECT " & strCat & "m.name AS TABLE_NAME, p.name AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, " &
            "lower(CASE WHEN instr(p.type, '(') > 0 THEN rtrim(substr(p.type, 1, instr(p.type, '(') - 1)) ELSE p.type END) AS DATA_TYPE, " &
            "CASE p.""notnull"" WHEN 0 THEN 'YES' ELSE 'NO' END AS IS_NULLABLE FROM main.sqlite_master m JOIN pragma_table_info(m.name) p " &
            "WHERE m.type IN ('table', 'view') AND m.name NOT LIKE 'sqlite%'")
        dicCnn(strDb) = Cnn
        Return Cnn
    End Function

    Public Sub ExecSql(ByVal Cnn As SqliteConnection, ByVal strSql As String)
        Using Cmd As New SqliteCommand(strSql, Cnn)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub CreateDb(ByVal strDb As String)
        If DbFile(strDb) IsNot Nothing Then Throw New TdsError(1801, "Database '" & strDb & "' already exists. Choose a different database name.")
        If strDb.Trim = "" OrElse strDb.IndexOfAny("/\:*?""<>|".ToCharArray) >= 0 Then Throw New TdsError(15151, "Invalid database name '" & strDb & "'.")
        File.WriteAllBytes(Path.Combine(strDataDir, strDb & ".sqlite"), New Byte() {})   ' an empty file is an empty SQLite database
    End Sub

    Public Sub DropDb(ByVal strDb As String)
        Dim f As String = DbFile(strDb)
        If f Is Nothing OrElse Array.IndexOf(SysDbs, strDb.ToLower) >= 0 Then Throw New TdsError(3701, "Cannot drop the database '" & strDb & "', because it does not exist or you do not have permission.")
        Dim Cnn As SqliteConnection = Nothing
        If dicCnn.TryGetValue(strDb, Cnn) Then
            Cnn.Close()
            Cnn.Dispose()
            dicCnn.Remove(strDb)
        End If
        File.Delete(f)
    End Sub

    ' sys.databases / sysdatabases of this moment as a temporary table: master, tempdb, model, msdb (1-4), then
    ' the users' databases (5 on) by name.
    Public Sub RefreshSysDbs(ByVal Cnn As SqliteConnection)
        ExecSql(Cnn, "DROP TABLE IF EXISTS temp.SYS_DATABASES; CREATE TEMP TABLE SYS_DATABASES (name nvarchar(128) COLLATE NOCASE, database_id int, dbid smallint)")
        Dim L As New List(Of String)
        For Each f As String In Directory.GetFiles(strDataDir, "*.sqlite")
            If Array.IndexOf(SysDbs, Path.GetFileNameWithoutExtension(f).ToLower) < 0 Then L.Add(Path.GetFileNameWithoutExtension(f))
        Next
        L.Sort(StringComparer.OrdinalIgnoreCase)
        L.InsertRange(0, SysDbs)
        Using Cmd As New SqliteCommand("INSERT INTO temp.SYS_DATABASES VALUES (@n, @i, @i)", Cnn)
            For I As Integer = 0 To L.Count - 1
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@n", L(I))
                Cmd.Parameters.AddWithValue("@i", I + 1)
                Cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub
End Module

' An error with a SQL Server error number, sent to the client as an ERROR token.
Public Class TdsError
    Inherits Exception
    Public INum As Integer
    Public Sub New(ByVal INumber As Integer, ByVal strMsg As String)
        MyBase.New(strMsg)
        INum = INumber
    End Sub
End Class

' One client connection: reads TDS messages, answers them.
Public Class clsTdsSession
    Private Const RxI As RegexOptions = RegexOptions.IgnoreCase
    Private ReadOnly Cl As TcpClient
    Private Ns As NetworkStream
    Private ReadOnly ISpid As Integer
    Private IPacketSize As Integer = 4096
    Private strDb As String = "master", strLoginDb As String = "master"
    Private bFmtOnly, bNoCount As Boolean
    Private Ms As MemoryStream, Bw As BinaryWriter   ' the answer being built
    Private Shared ReadOnly Collation() As Byte = {9, 4, &HD0, 0, &H34}   ' Latin1_General, case-insensitive

    Public Sub New(ByVal Client As TcpClient, ByVal ISpidI As Integer)
        Cl = Client
        ISpid = ISpidI
    End Sub

    Public Sub Run()
        Try
            Ns = Cl.GetStream()
            Do
                Dim IType, IStatus As Integer
                Dim P() As Byte = ReadMessage(IType, IStatus)
                If P Is Nothing Then Exit Do
                ' Only the current database and the FMTONLY and NOCOUNT settings are reset here.
                ' SQL Server's connection reset also drops the session's temporary tables, rolls
                ' back open transactions and restores every other SET option.
                If (IStatus And &H18) <> 0 Then strDb = strLoginDb : bFmtOnly = False : bNoCount = False   ' pooled connection reset
                Ms = New MemoryStream
                Bw = New BinaryWriter(Ms, Encoding.Unicode)
                Select Case IType
                    Case &H12 : Bw.Write(New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                                                     11, 0, 12, 56, 0, 0, 2, 0, 0})   ' PRELOGIN: version, encryption not supported, instance ok, no MARS
                    Case &H10
                        If Not Login(P) Then Send() : Exit Do
                    Case 1 : Batch(Encoding.Unicode.GetString(P, BitConverter.ToInt32(P, 0), P.Length - BitConverter.ToInt32(P, 0)), Nothing, False)
                    Case 3 : Rpc(P)
                    ' The next message is read only after the previous answer has been sent, and
                    ' Batch runs on this same thread, so an attention can never stop a running
                    ' statement. It is only acknowledged here, whereas SQL Server cancels the
                    ' request in progress.
                    Case 6 : Done(&HFD, &H20, 0, 0)   ' attention
                    Case Else
                        ErrorTok(40000, 16, "The SQL Server stand-in does not support TDS message type " & IType & ".")
                        Done(&HFD, 2, 0, 0)
                End Select
                Send()
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        Finally
            Cl.Close()
        End Try
    End Sub

    Private Function ReadFull(ByVal B() As Byte, ByVal N As Integer) As Boolean
        Dim IPos As Integer = 0
        While IPos < N
            Dim IGot As Integer = Ns.Read(B, IPos, N - IPos)
            If IGot <= 0 Then Return False
            IPos += IGot
        End While
        Return True
    End Function

    ' One message: its packets up to the one marked end of message.
    Private Function ReadMessage(ByRef IType As Integer, ByRef IStatus As Integer) As Byte()
        Dim Buf As New MemoryStream
        Dim H(7) As Byte
        Do
            If Not ReadFull(H, 8) Then Return Nothing
            Dim D(H(2) * 256 + H(3) - 9) As Byte
            If Not ReadFull(D, D.Length) Then Return Nothing
            If Buf.Length = 0 Then IType = H(0) : IStatus = H(1)
            Buf.Write(D, 0, D.Length)
            If (H(1) And 1) <> 0 Then Return Buf.ToArray()
        Loop
    End Function

    ' Sends the answer built in Ms as tabular-result packets of the agreed size.
    Private Sub Send()
        Dim D() As Byte = Ms.ToArray()
        Dim Out As New MemoryStream
        Dim IPos As Integer = 0, IPkt As Integer = 1
        Do
            Dim N As Integer = Math.Min(IPacketSize - 8, D.Length - IPos)
            Dim bLast As Boolean = IPos + N >= D.Length
            Out.Write(New Byte() {4, If(bLast, 1, 0), (N + 8) >> 8, (N + 8) And 255, ISpid >> 8, ISpid And 255, IPkt And 255, 0}, 0, 8)
            Out.Write(D, IPos, N)
            IPos += N
            IPkt += 1
            If bLast Then Exit Do
        Loop
        Ns.Write(Out.ToArray(), 0, CInt(Out.Length))
    End Sub

    '---------------------------------------------------------------- tokens
    Private Sub WBs(ByVal s As String)   ' B_VARCHAR
        If s.Length > 255 Then s = s.Substring(0, 255)
        Bw.Write(CByte(s.Length)) : Bw.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Sub Done(ByVal ITok As Integer, ByVal IStat As Integer, ByVal ICmd As Integer, ByVal NRows As Long)
        Bw.Write(CByte(ITok)) : Bw.Write(CUShort(IStat)) : Bw.Write(CUShort(ICmd)) : Bw.Write(NRows)
    End Sub

    Private Sub EnvChange(ByVal IType As Integer, ByVal strNew As String, ByVal strOld As String)
        Bw.Write(CByte(&HE3)) : Bw.Write(CUShort(3 + (strNew.Length + strOld.Length) * 2)) : Bw.Write(CByte(IType))
        WBs(strNew) : WBs(strOld)
    End Sub

    Private Sub ErrorTok(ByVal INum As Integer, ByVal IClass As Integer, ByVal strMsg As String)
        If strMsg.Length > 4000 Then strMsg = strMsg.Substring(0, 4000)
        Bw.Write(CByte(&HAA)) : Bw.Write(CUShort(4 + 1 + 1 + 2 + strMsg.Length * 2 + 1 + 14 + 1 + 4))
        Bw.Write(INum) : Bw.Write(CByte(1)) : Bw.Write(CByte(IClass))
        Bw.Write(CUShort(strMsg.Length)) : Bw.Write(Encoding.Unicode.GetBytes(strMsg))
        WBs("ETR-SQL") : WBs("") : Bw.Write(1)
    End Sub

    ' An exception as an ERROR token; SQLite's commonest messages in SQL Server's words.
    Private Sub ErrorOf(ByVal ex As Exception)
        Dim INum As Integer = 50000
        Dim strMsg As String = If(ex.Message.Split(New Char() {ChrW(10), ChrW(13)}, StringSplitOptions.RemoveEmptyEntries).LastOrDefault(), ex.GetType.Name).Trim()
        If TypeOf ex Is TdsError Then INum = CType(ex, TdsError).INum
        Dim M As Match = Regex.Match(strMsg, "^no such table: (?:\w+\.)?(.+)$")
        If M.Success Then INum = 208 : strMsg = "Invalid object name '" & M.Groups(1).Value & "'."
        M = Regex.Match(strMsg, "^no such column: (.+)$")
        If M.Success Then INum = 207 : strMsg = "Invalid column name '" & M.Groups(1).Value & "'."
        M = Regex.Match(strMsg, "^table (\S+) already exists$")
        If M.Success Then INum = 2714 : strMsg = "There is already an object named '" & M.Groups(1).Value.Trim("`"c, """"c) & "' in the database."
        ErrorTok(INum, 16, strMsg)
    End Sub

    '---------------------------------------------------------------- login
    Private Function Login(ByVal P() As Byte) As Boolean
        Dim UVer As UInteger = BitConverter.ToUInt32(P, 4)
        IPacketSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(P, 8)))
        ' The password in the login record is never read, so any user name with any password gets
        ' in if the database opens. SQL Server checks the password and refuses a wrong one with
        ' error 18456.
        Dim strUser As String = LStr(P, 40), strReqDb As String = LStr(P, 68)
        If (P(25) And &H80) <> 0 Then   ' integrated security
            ErrorTok(18452, 14, "Login failed. The login is from an untrusted domain and cannot be used with Windows authentication. (The SQL Server stand-in takes SQL Server logins only.)")
            Done(&HFD, 2, 0, 0)
            Return False
        End If
        If strReqDb <> "" Then strLoginDb = strReqDb
        Try
            SyncLock oDbLock
                GetCnn(strLoginDb)
            End SyncLock
        Catch ex As Exception
            ErrorTok(4060, 11, "Cannot open database """ & strLoginDb & """ requested by the login. The login failed.")
            ErrorTok(18456, 14, "Login failed for user '" & strUser & "'.")
            Done(&HFD, 2, 0, 0)
            Return False
        End Try
        strDb = strLoginDb
        EnvChange(1, strDb, "master")
        Bw.Write(CByte(&HE3)) : Bw.Write(CUShort(8)) : Bw.Write(CByte(7)) : Bw.Write(CByte(5)) : Bw.Write(Collation) : Bw.Write(CByte(0))
        Dim strProg As String = "Microsoft SQL Server"
        Bw.Write(CByte(&HAD)) : Bw.Write(CUShort(1 + 4 + 1 + strProg.Length * 2 + 4)) : Bw.Write(CByte(1))
        Bw.Write(BitConverter.GetBytes(UVer).Reverse().ToArray()) : WBs(strProg) : Bw.Write(New Byte() {11, 0, 12, 56})
        EnvChange(4, IPacketSize.ToString, "4096")
        Done(&HFD, 0, 0, 0)
        Return True
    End Function

    Private Shared Function LStr(ByVal P() As Byte, ByVal IOff As Integer) As String
        Return Encoding.Unicode.GetString(P, BitConverter.ToUInt16(P, IOff), BitConverter.ToUInt16(P, IOff + 2) * 2)
    End Function

    '---------------------------------------------------------------- RPC: sp_executesql
    Private Sub Rpc(ByVal P() As Byte)
        Dim IPos As Integer = BitConverter.ToInt32(P, 0)
        Dim INameLen As Integer = BitConverter.ToUInt16(P, IPos)
        Dim strProc As String
        If INameLen = &HFFFF Then
            strProc = If(BitConverter.ToUInt16(P, IPos + 2) = 10, "sp_executesql", "procedure #" & BitConverter.ToUInt16(P, IPos + 2))
            IPos += 4
        Else
            strProc = Encoding.Unicode.GetString(P, IPos + 2, INameLen * 2)
            IPos += 2 + INameLen * 2
        End If
        IPos += 2   ' option flags
        Dim Prm As New List(Of KeyValuePair(Of String, Object))
        Dim bErr As Boolean = True
        Try
            While IPos < P.Length AndAlso P(IPos) < &H80   ' up to a batch flag, if any
                Dim strName As String = Encoding.Unicode.GetString(P, IPos + 1, P(IPos) * 2)
                IPos += 2 + P(IPos) * 2   ' name, status
                Prm.Add(New KeyValuePair(Of String, Object)(strName, ReadValue(P, IPos)))
            End While
            ' Only sp_executesql runs. Any other procedure, system procedures included, fails with
            ' 2812, where SQL Server would run it.
            If strProc.ToLower <> "sp_executesql" OrElse Prm.Count = 0 Then Throw New TdsError(2812, "Could not find stored procedure '" & strProc & "'.")
            ' The second parameter, the declaration list, is skipped unread. So declared types are
            ' never checked and OUTPUT parameters never come back, unlike SQL Server's
            ' sp_executesql.
            bErr = Batch(CStr(Prm(0).Value), Prm.Skip(2).ToList(), True)
        Catch ex As Exception
            ErrorOf(ex)
        End Try
        Bw.Write(CByte(&H79)) : Bw.Write(If(bErr, 1, 0))   ' RETURNSTATUS
        Done(&HFE, If(bErr, 2, 0), &HE0, 0)
    End Sub

    ' A parameter value (TYPE_INFO and data) as sent for Parameters.AddWithValue.
    Private Function ReadValue(ByVal P() As Byte, ByRef IPos As Integer) As Object
        Dim T As Integer = P(IPos)
        IPos += 1
        Select Case T
            Case &H26, &H6D, &H68, &H6F, &H24   ' INTN, FLTN, BITN, DATETIMN, GUID
                Dim L As Integer = P(IPos + 1)
                IPos += 2
                If L = 0 Then Return DBNull.Value
                Dim V As Object = Nothing
                Select Case T
                    Case &H26 : V = If(L = 1, CLng(P(IPos)), If(L = 2, BitConverter.ToInt16(P, IPos), If(L = 4, BitConverter.ToInt32(P, IPos), BitConverter.ToInt64(P, IPos))))
                    Case &H6D : V = If(L = 4, CDbl(BitConverter.ToSingle(P, IPos)), BitConverter.ToDouble(P, IPos))
                    Case &H68 : V = P(IPos) <> 0
                    Case &H6F
                        If L = 4 Then
                            V = New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(P, IPos)).AddMinutes(BitConverter.ToUInt16(P, IPos + 2))
                        Else
                            V = New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(P, IPos)).AddTicks(CLng(BitConverter.ToUInt32(P, IPos + 4) * 100000.0 / 3))
                        End If
                    Case &H24 : V = New Guid(P.Skip(IPos).Take(16).ToArray()).ToString()
                End Select
                IPos += L
                Return V
            Case &H6A, &H6C   ' DECIMALN, NUMERICN
                Dim IScale As Byte = P(IPos + 2), L As Integer = P(IPos + 3)
                IPos += 4
                If L = 0 Then Return DBNull.Value
                Dim B(15) As Byte
                Array.Copy(P, IPos + 1, B, 0, L - 1)
                Dim D As New Decimal(BitConverter.ToInt32(B, 0), BitConverter.ToInt32(B, 4), BitConverter.ToInt32(B, 8), P(IPos) = 0, IScale)
                IPos += L
                ' DECIMAL and NUMERIC parameters become Double, so digits beyond Double's
                ' precision are lost, while SQL Server keeps them exact.
                Return CDbl(D)
            Case &H63, &H23, &H22   ' ntext, text, image (a statement over 4000 characters comes as ntext)
                IPos += If(T = &H22, 4, 9)   ' max length, collation
                Dim L As Integer = BitConverter.ToInt32(P, IPos)
                IPos += 4
                If L = -1 Then Return DBNull.Value
                IPos += L
                If T = &H63 Then Return Encoding.Unicode.GetString(P, IPos - L, L)
                ' Varchar and text parameters are decoded as Latin-1 whatever collation they
                ' arrive with, because the collation bytes were skipped above. SQL Server uses
                ' that collation's code page.
                If T = &H23 Then Return Encoding.GetEncoding(28591).GetString(P, IPos - L, L)
                Return P.Skip(IPos - L).Take(L).ToArray()
            Case &HE7, &HA7, &HEF, &HAF, &HA5, &HAD   ' (n)varchar, (n)char, varbinary, binary
                Dim IMax As Integer = BitConverter.ToUInt16(P, IPos)
                IPos += If(T = &HA5 OrElse T = &HAD, 2, 7)   ' max length, collation
                Dim B As New MemoryStream
                If IMax = &HFFFF Then   ' PLP: chunks
                    If BitConverter.ToUInt64(P, IPos) = ULong.MaxValue Then IPos += 8 : Return DBNull.Value
                    IPos += 8
                    Do
                        Dim N As Integer = BitConverter.ToInt32(P, IPos)
                        IPos += 4
                        If N = 0 Then Exit Do
                        B.Write(P, IPos, N) : IPos += N
                    Loop
                Else
                    Dim L As Integer = BitConverter.ToUInt16(P, IPos)
                    IPos += 2
                    If L = &HFFFF Then Return DBNull.Value
                    B.Write(P, IPos, L) : IPos += L
                End If
                If T = &HE7 OrElse T = &HEF Then Return Encoding.Unicode.GetString(B.ToArray())
                If T = &HA7 OrElse T = &HAF Then Return Encoding.GetEncoding(28591).GetString(B.ToArray())
                Return B.ToArray()
        End Select
        Throw New TdsError(8016, "The SQL Server stand-in does not take parameters of TDS type 0x" & Hex(T) & ".")
    End Function

    '---------------------------------------------------------------- SQL batches
    ' Runs a batch; statements end at ';', after 'USE x' and around 'SET option ON|OFF'. Returns True on error.
    Private Function Batch(ByVal strSql As String, ByVal Prm As List(Of KeyValuePair(Of String, Object)), ByVal bInProc As Boolean) As Boolean
        Dim IDone As Integer = If(bInProc, &HFF, &HFD)
        Dim bErr As Boolean = False
        SyncLock oDbLock
            Try
                Dim Toks As New List(Of String)
                Dim strMasked As String = Regex.Replace(Mask(strSql, Toks), "\bSET\s+\w+(?:\s*,\s*\w+)*\s+(?:ON|OFF|-?\d+)\b", ";$0;", RxI)
                For Each s As String In strMasked.Split(";"c)
                    Dim M As Match = Regex.Match(s, "^\s*USE\s+(\S+)", RxI)
                    While M.Success
                        Dim strNew As String = Unq(Unmask(M.Groups(1).Value, Toks))
                        GetCnn(strNew)
                        EnvChange(1, strNew, strDb)
                        strDb = strNew
                        s = s.Substring(M.Length)
                        M = Regex.Match(s, "^\s*USE\s+(\S+)", RxI)
                    End While
                    M = Regex.Match(s, "^\s*SET\s+(\w+)(?:\s*,\s*\w+)*\s+(\S+)", RxI)
                    If M.Success Then
                        ' Any other SET option, such as ANSI_NULLS or XACT_ABORT, is accepted and
                        ' ignored, where SQL Server would apply it.
                        If M.Groups(1).Value.ToUpper = "FMTONLY" Then bFmtOnly = M.Groups(2).Value.ToUpper = "ON"
                        If M.Groups(1).Value.ToUpper = "NOCOUNT" Then bNoCount = M.Groups(2).Value.ToUpper = "ON"
                    ElseIf s.Trim <> "" Then
                        Statement(Translate(s), Toks, Prm, IDone)
                    End If
                Next
            Catch ex As Exception
                bErr = True
                ErrorOf(ex)
                If bInProc Then Done(IDone, 3, 0, 0)
            End Try
        End SyncLock
        If Not bInProc Then Done(IDone, If(bErr, 2, 0), 0, 0)
        Return bErr
    End Function

    ' String literals, [names], "names" and comments out of the way of the translation (names become `name`).
    Private Shared Function Mask(ByVal s As String, ByVal Toks As List(Of String)) As String
        s = Regex.Replace(s, "\[(dbo|sys|INFORMATION_SCHEMA|master)\]", "$1", RxI)
        s = Regex.Replace(s, "\b(sys|INFORMATION_SCHEMA)\s*\.\s*\[(\w+)\]", "$1.$2", RxI)
        Return Regex.Replace(s, "'(?:[^']|'')*'|\[(?:[^\]]|\]\])*\]|""(?:[^""]|"""")*""|--[^\r\n]*|/\*[\s\S]*?\*/",
            Function(M As Match) As String
                Dim t As String = M.Value
                If t.StartsWith("-") OrElse t.StartsWith("/") Then Return " "
                If t.StartsWith("[") Then t = "`" & t.Substring(1, t.Length - 2).Replace("]]", "]").Replace("`", "``") & "`"
                If t.StartsWith("""") Then t = "`" & t.Substring(1, t.Length - 2).Replace("""""", """").Replace("`", "``") & "`"
                Toks.Add(t)
                Return ChrW(1) & (Toks.Count - 1).ToString & ChrW(2)
            End Function)
    End Function

    Private Shared Function Unmask(ByVal s As String, ByVal Toks As List(Of String)) As String
        Return Regex.Replace(s, "\x01(\d+)\x02", Function(M As Match) Toks(CInt(M.Groups(1).Value)))
    End Function

    Private Shared Function Unq(ByVal s As String) As String   ' a name without its quotes
        If s.Length > 1 AndAlso s.StartsWith("`") Then Return s.Substring(1, s.Length - 2).Replace("``", "`")
        If s.Length > 1 AndAlso s.StartsWith("'") Then Return s.Substring(1, s.Length - 2).Replace("''", "'")
        Return s
    End Function

    ' T-SQL to SQLite, on a masked statement.
    Private Shared Function Translate(ByVal s As String) As String
        s = Regex.Replace(s, "\bN(?=\x01)", "")   ' N'unicode'
        s = Regex.Replace(s, "(\bmaster\s*\.\s*(dbo\s*)?\.?\s*)?\b(sys\s*\.\s*databases|(sys\s*\.\s*)?sysdatabases)\b", "temp.SYS_DATABASES", RxI)
        s = Regex.Replace(s, "((\b\w+|\x01\d+\x02)\s*\.\s*)?\bINFORMATION_SCHEMA\s*\.\s*(TABLES|COLUMNS)\b", "temp.IS_$3", RxI)
        s = Regex.Replace(s, "((\b\w+|\x01\d+\x02)\s*\.\s*)?\bdbo\s*\.\s*", "", RxI)
        s = Regex.Replace(s, "\b(NON)?CLUSTERED\b|\bWITH\s*\(\s*NOLOCK\s*\)", "", RxI)
        s = Regex.Replace(s, "\bINSERT\s+(?!INTO\b)", "INSERT INTO ", RxI)
        ' SQLite's CURRENT_TIMESTAMP is UTC text in whole seconds, whereas GETDATE gives the
        ' server's local time as a datetime with fractions of a second.
        s = Regex.Replace(s, "\bGETDATE\s*\(\s*\)", "CURRENT_TIMESTAMP", RxI)
        s = Regex.Replace(s, "\bISNULL\s*\(", "IFNULL(", RxI)
        ' SQLite's LENGTH counts trailing spaces and SQL Server's LEN does not, so 'ab  ' gives 4
        ' here and 2 there.
        s = Regex.Replace(s, "\bLEN\s*\(", "LENGTH(", RxI)
        If Regex.IsMatch(s, "^\s*(CREATE|ALTER)\s+TABLE\b", RxI) Then   ' text compares ignoring case, as SQL Server's default collation
            s = Regex.Replace(s, "\(\s*max\s*\)", "", RxI)
            ' SQLite's NOCASE folds only ASCII letters, so 'É' and 'é' still differ here, while a
            ' case-insensitive Latin1_General collation treats them as equal.
            s = Regex.Replace(s, "(?<=([(,]|\bADD(\s+COLUMN)?)\s*[^\s,()]+\s+)(n?varchar|n?char|n?text)\b(\s*\(\s*\d+\s*\))?", "$0 COLLATE NOCASE", RxI)
        End If
        Dim M As Match = Regex.Match(s, "\bSELECT(\s+DISTINCT)?\s+TOP\s*\(?\s*(\d+)\s*\)?", RxI)
        If M.Success Then s = s.Remove(M.Index, M.Length).Insert(M.Index, "SELECT" & M.Groups(1).Value & " ").TrimEnd() & " LIMIT " & M.Groups(2).Value
        Return s
    End Function

    ' One translated statement: CREATE/DROP DATABASE here, the rest by SQLite; a result set or a row count back.
    Private Sub Statement(ByVal s As String, ByVal Toks As List(Of String), ByVal Prm As List(Of KeyValuePair(Of String, Object)), ByVal IDone As Integer)
        Dim M As Match = Regex.Match(s, "^\s*(CREATE|DROP)\s+DATABASE\s+(\S+)\s*$", RxI)
        If M.Success Then
            If bFmtOnly Then Return
            If M.Groups(1).Value.ToUpper = "CREATE" Then CreateDb(Unq(Unmask(M.Groups(2).Value, Toks))) Else DropDb(Unq(Unmask(M.Groups(2).Value, Toks)))
            Done(IDone, 1, 0, 0)
            Return
        End If
        Dim strKw As String = Regex.Match(s, "^\s*(\w*)").Groups(1).Value.ToUpper
        If bFmtOnly AndAlso strKw <> "SELECT" Then Return
        Dim Cnn As SqliteConnection = GetCnn(strDb)
        If s.Contains("SYS_DATABASES") Then RefreshSysDbs(Cnn)
        Using Cmd As New SqliteCommand(Unmask(s, Toks), Cnn)
            If Prm IsNot Nothing Then
                For Each kv As KeyValuePair(Of String, Object) In Prm
                    Cmd.Parameters.AddWithValue(kv.Key, kv.Value)
                Next
            End If
            Using Rdr As SqliteDataReader = Cmd.ExecuteReader()
                If Rdr.FieldCount > 0 Then
                    Dim NRows As Integer = ResultSet(Rdr)
                    Done(IDone, If(bNoCount, 1, &H11), &HC1, NRows)
                ElseIf strKw = "INSERT" OrElse strKw = "UPDATE" OrElse strKw = "DELETE" Then
                    Rdr.Close()
                    Done(IDone, If(bNoCount, 1, &H11), If(strKw = "INSERT", &HC3, If(strKw = "DELETE", &HC4, &HC5)), Rdr.RecordsAffected)
                Else
                    Done(IDone, 1, 0, 0)
                End If
            End Using
        End Using
    End Sub

    ' COLMETADATA and ROW tokens. A column's type comes from its declared type, or, for an expression, from its
    ' values: int, smallint, bigint, float, bit, datetime, else nvarchar (also when a value does not fit).
    Private Function ResultSet(ByVal Rdr As SqliteDataReader) As Integer
        Dim NC As Integer = Rdr.FieldCount
        Dim Names(NC - 1), Decl(NC - 1) As String
        For I As Integer = 0 To NC - 1
            Names(I) = Rdr.GetName(I)
            Decl(I) = If(Rdr.GetDataTypeName(I), "").ToLower
            If Decl(I) = "" AndAlso Regex.IsMatch(Names(I), "[()*+/'-]") Then Names(I) = ""   ' an expression without alias
        Next
        Dim Rows As New List(Of Object())
        While Rdr.Read()
            Dim V(NC - 1) As Object
            For I As Integer = 0 To NC - 1
                Try
                    V(I) = Rdr.GetValue(I)
                Catch ex As Exception
                    V(I) = Rdr.GetString(I)
                End Try
            Next
            Rows.Add(V)
        End While
        ' A SELECT under FMTONLY still runs in full here and its rows are then thrown away. SQL
        ' Server returns only the metadata without executing the query.
        If bFmtOnly Then Rows.Clear()
        Dim Typ(NC - 1), ILen(NC - 1) As Integer
        For I As Integer = 0 To NC - 1
            Dim t As String = Decl(I)
            Dim IC As Integer = I
            Dim V As Object = Rows.Select(Function(r) r(IC)).FirstOrDefault(Function(x) x IsNot Nothing AndAlso Not IsDBNull(x))
            If V IsNot Nothing AndAlso (t = "" OrElse t = "integer" OrElse t = "real" OrElse t = "text" OrElse t = "numeric") Then
                t = If(TypeOf V Is Long OrElse TypeOf V Is Integer OrElse TypeOf V Is Short OrElse TypeOf V Is Byte, "int",
                    If(TypeOf V Is Double OrElse TypeOf V Is Single OrElse TypeOf V Is Decimal, "float",
                    If(TypeOf V Is Boolean, "bit", If(TypeOf V Is DateTime, "datetime", "text"))))
            End If
            If t.Contains("smallint") OrElse t.Contains("tinyint") Then
                Typ(I) = &H26 : ILen(I) = 2
            ElseIf t.Contains("bigint") Then
                Typ(I) = &H26 : ILen(I) = 8
            ElseIf t.Contains("int") Then
                Typ(I) = &H26 : ILen(I) = 4
            ElseIf t.StartsWith("bit") OrElse t.StartsWith("bool") Then
                Typ(I) = &H68 : ILen(I) = 1
            ElseIf Regex.IsMatch(t, "float|real|doub|dec|num|money") Then
                Typ(I) = &H6D : ILen(I) = 8
            ElseIf t.Contains("date") OrElse t.Contains("time") Then
                Typ(I) = &H6F : ILen(I) = 8
            Else
                Typ(I) = &HE7
            End If
            For Each R As Object() In Rows   ' every value must fit the column's type
                Dim x As Object = R(I)
                If x Is Nothing OrElse IsDBNull(x) Then Continue For
                Dim bInt As Boolean = TypeOf x Is Long OrElse TypeOf x Is Integer OrElse TypeOf x Is Short OrElse TypeOf x Is Byte OrElse TypeOf x Is Boolean
                Select Case Typ(I)
                    Case &H26
                        If Not bInt Then Typ(I) = &HE7 : Exit For
                        If ILen(I) = 2 AndAlso (CLng(x) < Short.MinValue OrElse CLng(x) > Short.MaxValue) Then ILen(I) = 4
                        If ILen(I) = 4 AndAlso (CLng(x) < Integer.MinValue OrElse CLng(x) > Integer.MaxValue) Then ILen(I) = 8
                    Case &H6D, &H68
                        If Not (bInt OrElse TypeOf x Is Double OrElse TypeOf x Is Single OrElse TypeOf x Is Decimal) Then Typ(I) = &HE7 : Exit For
                    Case &H6F
                        If Not TypeOf x Is DateTime Then Typ(I) = &HE7 : Exit For
                End Select
            Next
            If Typ(I) = &HE7 Then   ' nvarchar(n) as declared when the values fit, else nvarchar(4000) or nvarchar(max)
                Dim IMax As Integer = 0
                For Each R As Object() In Rows
                    If R(I) IsNot Nothing AndAlso Not IsDBNull(R(I)) Then IMax = Math.Max(IMax, SVal(R(I)).Length * 2)
                Next
                Dim MD As Match = Regex.Match(t, "char\s*\(\s*(\d+)")
                ILen(I) = If(MD.Success AndAlso CInt(MD.Groups(1).Value) * 2 >= IMax AndAlso CInt(MD.Groups(1).Value) <= 4000, CInt(MD.Groups(1).Value) * 2, If(IMax <= 8000, 8000, &HFFFF))
            End If
        Next
        Bw.Write(CByte(&H81)) : Bw.Write(CUShort(NC))
        For I As Integer = 0 To NC - 1
            Bw.Write(0) : Bw.Write(CUShort(9)) : Bw.Write(CByte(Typ(I)))   ' user type, flags (nullable), type
            If Typ(I) = &HE7 Then Bw.Write(CUShort(ILen(I))) : Bw.Write(Collation) Else Bw.Write(CByte(ILen(I)))
            WBs(Names(I))
        Next
        For Each R As Object() In Rows
            Bw.Write(CByte(&HD1))
            For I As Integer = 0 To NC - 1
                Dim x As Object = R(I)
                If x Is Nothing OrElse IsDBNull(x) Then
                    If Typ(I) <> &HE7 Then Bw.Write(CByte(0)) Else If ILen(I) = &HFFFF Then Bw.Write(ULong.MaxValue) Else Bw.Write(CUShort(&HFFFF))
                    Continue For
                End If
                Select Case Typ(I)
                    Case &H26
                        Bw.Write(CByte(ILen(I)))
                        If ILen(I) = 2 Then Bw.Write(CShort(x)) Else If ILen(I) = 4 Then Bw.Write(CInt(x)) Else Bw.Write(CLng(x))
                    Case &H6D : Bw.Write(CByte(8)) : Bw.Write(CDbl(x))
                    Case &H68 : Bw.Write(CByte(1)) : Bw.Write(CByte(If(CBool(x), 1, 0)))
                    Case &H6F
                        Dim D As DateTime = CDate(x)
                        Dim IDays As Integer = (D.Date - New DateTime(1900, 1, 1)).Days
                        Dim ITicks As Long = CLng(Math.Round(D.TimeOfDay.Ticks * 3 / 100000.0))   ' 1/300 s
                        If ITicks >= 25920000 Then IDays += 1 : ITicks = 0
                        Bw.Write(CByte(8)) : Bw.Write(IDays) : Bw.Write(CUInt(ITicks))
                    Case Else
                        Dim B() As Byte = Encoding.Unicode.GetBytes(SVal(x))
                        If ILen(I) = &HFFFF Then   ' PLP
                            Bw.Write(CULng(B.Length))
                            If B.Length > 0 Then Bw.Write(B.Length) : Bw.Write(B)
                            Bw.Write(0)
                        Else
                            Bw.Write(CUShort(B.Length)) : Bw.Write(B)
                        End If
                End Select
            Next
        Next
        Return Rows.Count
    End Function

    Private Shared Function SVal(ByVal x As Object) As String
        If TypeOf x Is DateTime Then Return CDate(x).ToString("yyyy-MM-dd HH:mm:ss.fff")
        If TypeOf x Is Double Then Return CDbl(x).ToString("R", Globalization.CultureInfo.InvariantCulture)
        If TypeOf x Is Boolean Then Return If(CBool(x), "1", "0")
        If TypeOf x Is Byte() Then Return BitConverter.ToString(CType(x, Byte())).Replace("-", "")
        Return Convert.ToString(x, Globalization.CultureInfo.InvariantCulture)
    End Function
End Class

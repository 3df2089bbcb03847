' Stand-in for the ADODB COM library (ActiveX Data Objects): Connection, Recordset, Fields, Field
' and the cursor / lock constants, the members the suite calls. Works through the OleDb stand-in
' (stubs/OleDb): a Recordset opened on a table or 'Select * From' query inserts one row for each
' AddNew ... Update.
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

Namespace ADODB

    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenKeyset = 1
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockPessimistic = 2
        adLockOptimistic = 3
        adLockBatchOptimistic = 4
    End Enum

    Public Class Connection
        Friend Cnn As OleDbConnection
        Public Property ConnectionString As String = ""

        ''' <summary>
        ''' UserID, Password and Options are ignored here, unlike ADO, which signs in with UserID
        ''' and Password when they are given.
        ''' </summary>
        Public Sub Open(Optional ByVal ConnectionString As String = "", Optional ByVal UserID As String = "", Optional ByVal Password As String = "", Optional ByVal Options As Integer = -1)
            If ConnectionString <> "" Then Me.ConnectionString = ConnectionString
            Cnn = New OleDbConnection(Me.ConnectionString)
            Cnn.Open()
        End Sub

        ' Runs a statement that returns no rows (used by the ADOX stand-in for its DDL).
        Public Sub Execute(ByVal CommandText As String)
            Using Cmd As New OleDbCommand(CommandText, Cnn)
                Cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            If Cnn Is Nothing Then Return
            Cnn.Close()
            Cnn = Nothing
        End Sub
    End Class

    Public Class Field
        Public ReadOnly Property Name As String
        Friend m_Value As Object, bSet As Boolean
        Public Property Value As Object
            Get
                Return m_Value
            End Get
            Set(ByVal value As Object)
                m_Value = value
                bSet = True
            End Set
        End Property
        Friend Sub New(ByVal strName As String)
            Name = strName
        End Sub
    End Class

    Public Class Fields
        Friend ReadOnly List As New List(Of Field)
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                If TypeOf Index Is String Then
                    Dim F As Field = List.Find(Function(X) String.Equals(X.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If F Is Nothing Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & CStr(Index))
                    Return F
                End If
                Return List(CInt(Index))
            End Get
        End Property
    End Class

    Public Class Recordset
        Private m_Conn As Connection
        Private m_strTable As String
        Private m_Trans As DbTransaction
        Private m_Fields As New Fields

        Public ReadOnly Property Fields As Fields
            Get
                Return m_Fields
            End Get
        End Property

        ' Source: a table name or a 'Select * From <table>' query; the fields are the table's columns.
        Public Sub Open(ByVal Source As Object, ByVal ActiveConnection As Object, Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified,
                        Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional ByVal Options As Integer = -1)
            ' CursorType, LockType and Options are ignored, and no rows are read, only the column
            ' names. This is unlike ADO, whose cursor and lock types decide how a recordset may be
            ' moved and changed.
            m_Conn = CType(ActiveConnection, Connection)
            Dim strSrc As String = CStr(Source).Trim()
            Dim strSql As String = strSrc
            Dim M As Match = Regex.Match(strSrc, "^\s*SELECT\s.*?\bFROM\s+(\[[^\]]+\]|[^\s;]+)", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If M.Success Then
                m_strTable = M.Groups(1).Value
            Else
                m_strTable = If(strSrc.StartsWith("["), strSrc, "[" & strSrc & "]")
                strSql = "SELECT * FROM " & m_strTable
            End If
            m_Fields = New Fields
            Using Cmd As New OleDbCommand(strSql, m_Conn.Cnn)
                Using Rdr As OleDbDataReader = Cmd.ExecuteReader()
                    For I As Integer = 0 To Rdr.FieldCount - 1
                        m_Fields.List.Add(New Field(Rdr.GetName(I)))
                    Next
                End Using
            End Using
            m_Trans = m_Conn.Cnn.BeginTransaction()        'the rows are written at Close
        End Sub

        Public Sub AddNew()
            For Each F As Field In m_Fields.List
                F.m_Value = Nothing
                F.bSet = False
            Next
        End Sub

        ' Inserts the new row with the fields set since AddNew.
        Public Sub Update()
            Dim Cols As New List(Of String), Marks As New List(Of String)
            Using Cmd As New OleDbCommand("", m_Conn.Cnn)
                Cmd.Transaction = m_Trans
                For Each F As Field In m_Fields.List
                    If F.bSet Then
                        Cols.Add("[" & F.Name & "]")
                        Marks.Add("?")
                        Cmd.Parameters.AddWithValue("?", If(F.Value, DBNull.Value))
                    End If
                Next
                Cmd.CommandText = "INSERT INTO " & m_strTable & " (" & String.Join(", ", Cols) & ") VALUES (" & String.Join(", ", Marks) & ")"
                ' Unlike ADO, where Update saves a row at once under optimistic or pessimistic
                ' locking, this insert stays uncommitted until Close.
                Cmd.ExecuteNonQuery()
            End Using
            AddNew()
        End Sub

        Public Sub Close()
            If m_Trans IsNot Nothing Then m_Trans.Commit()
            m_Trans = Nothing
            m_Fields = New Fields
        End Sub
    End Class

End Namespace

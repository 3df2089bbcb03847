' Stand-in for System.Data.OleDb.OleDbCommand, OleDbParameterCollection and OleDbParameter:
' the command runs on the provider's connection (SQLite or SqlClient, see OleDbConnection),
' the Jet SQL translated for SQLite and the '?' placeholders bound by position.
Imports System.Data.Common

Namespace System.Data.OleDb

    Public NotInheritable Class OleDbCommand
        Inherits DbCommand

        Private m_cnn As OleDbConnection
        Private m_strSql As String = ""
        Private m_iTimeout As Integer = 30
        Private m_Trans As DbTransaction
        Private ReadOnly m_Params As New OleDbParameterCollection

        Public Sub New()
        End Sub
        Public Sub New(ByVal cmdText As String)
            m_strSql = cmdText
        End Sub
        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            m_strSql = cmdText
            m_cnn = connection
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return m_strSql
            End Get
            Set(ByVal value As String)
                m_strSql = If(value, "")
            End Set
        End Property
        Public Overrides Property CommandTimeout As Integer
            Get
                Return m_iTimeout
            End Get
            Set(ByVal value As Integer)
                m_iTimeout = value
            End Set
        End Property
        ''' <summary>
        ''' Stored but never read: StoredProcedure and TableDirect text is still sent as SQL, while
        ''' the real command calls the procedure or opens the table by name.
        ''' </summary>
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both

        Public Shadows Property Connection As OleDbConnection
            Get
                Return m_cnn
            End Get
            Set(ByVal value As OleDbConnection)
                m_cnn = value
            End Set
        End Property
        Protected Overrides Property DbConnection As DbConnection
            Get
                Return m_cnn
            End Get
            Set(ByVal value As DbConnection)
                m_cnn = CType(value, OleDbConnection)
            End Set
        End Property
        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return m_Trans
            End Get
            Set(ByVal value As DbTransaction)
                m_Trans = value
            End Set
        End Property
        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return m_Params
            End Get
        End Property
        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return m_Params
            End Get
        End Property

        ''' <summary>
        ''' Does nothing, unlike the real Cancel, which asks the provider to stop a running command.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub
        ''' <summary>
        ''' Does nothing, unlike the real Prepare, which prepares the command on the provider and
        ''' throws when the connection is not open.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub
        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        ' The provider's command for this text and these parameter values.
        Private Function InnerCommand() As DbCommand
            If m_cnn Is Nothing OrElse m_cnn.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("The command requires an open and available Connection. The connection's current state is closed.")
            End If
            Dim Cmd As DbCommand = m_cnn.CommandConnection().CreateCommand()
            Cmd.CommandText = JetSql.Translate(m_strSql, m_cnn.bSqlite)
            Cmd.CommandTimeout = m_iTimeout
            ' Unlike the real command, nothing here throws when the connection has a pending
            ' transaction that this command does not carry.
            If m_Trans IsNot Nothing Then Cmd.Transaction = m_Trans
            For I As Integer = 0 To m_Params.Count - 1
                Dim P As DbParameter = Cmd.CreateParameter()
                P.ParameterName = "@p" & (I + 1).ToString()
                ' Only Value is passed on. Direction, DbType and Size are ignored, so output
                ' parameters are never filled, unlike with the real provider.
                Dim V As Object = m_Params(I).Value
                If V Is Nothing Then V = DBNull.Value
                If m_cnn.bSqlite AndAlso TypeOf V Is Boolean Then V = If(CBool(V), -1, 0)     'Jet's True is -1
                P.Value = V
                Cmd.Parameters.Add(P)
            Next
            Return Cmd
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using Cmd As DbCommand = InnerCommand()
                Try
                    Return Cmd.ExecuteNonQuery()
                Finally
                    If Cmd.Connection IsNot m_cnn.Inner Then Cmd.Connection.Close()
                End Try
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using Rdr As OleDbDataReader = ExecuteReader()
                If Rdr.Read() AndAlso Rdr.FieldCount > 0 Then Return Rdr.GetValue(0)
                Return Nothing
            End Using
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function
        Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Dim Cmd As DbCommand = InnerCommand()
            Dim bClose As Boolean = (behavior And CommandBehavior.CloseConnection) <> 0
            Dim bOwn As Boolean = Cmd.Connection IsNot m_cnn.Inner      'a connection of its own: closed with the reader
            behavior = If(m_cnn.bSqlite, CommandBehavior.Default, behavior And Not CommandBehavior.CloseConnection)
            Dim Rdr As New OleDbDataReader(Cmd, Cmd.ExecuteReader(If(bOwn, behavior Or CommandBehavior.CloseConnection, behavior)), If(bClose, m_cnn, Nothing), m_cnn.bSqlite)
            If Not bOwn Then m_cnn.MainReader = Rdr
            Return Rdr
        End Function
        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function
    End Class

    Public NotInheritable Class OleDbParameter
        Inherits DbParameter
        Public Sub New()
        End Sub
        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
        ''' <summary>
        ''' DbType stays Object when Value is set, whereas the real OleDbParameter infers DbType
        ''' from the value unless it was set explicitly.
        ''' </summary>
        Public Overrides Property DbType As DbType = DbType.Object
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object
        Public Overrides Sub ResetDbType()
            DbType = DbType.Object
        End Sub
    End Class

    ' Positional parameters: the names are kept but OLE DB binds by order.
    Public NotInheritable Class OleDbParameterCollection
        Inherits DbParameterCollection
        Private ReadOnly m_List As New List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim P As New OleDbParameter(parameterName, value)
            m_List.Add(P)
            Return P
        End Function
        Default Public Shadows Property Item(ByVal index As Integer) As OleDbParameter
            Get
                Return m_List(index)
            End Get
            Set(ByVal value As OleDbParameter)
                m_List(index) = value
            End Set
        End Property

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property
        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return m_List
            End Get
        End Property
        Public Overrides Function Add(ByVal value As Object) As Integer
            m_List.Add(CType(value, OleDbParameter))
            Return m_List.Count - 1
        End Function
        Public Overrides Sub AddRange(ByVal values As Array)
            For Each V As Object In values
                Add(V)
            Next
        End Sub
        Public Overrides Sub Clear()
            m_List.Clear()
        End Sub
        Public Overrides Function Contains(ByVal value As Object) As Boolean
            Return m_List.Contains(TryCast(value, OleDbParameter))
        End Function
        Public Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function
        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            CType(m_List, ICollection).CopyTo(array, index)
        End Sub
        Public Overrides Function GetEnumerator() As IEnumerator
            Return m_List.GetEnumerator()
        End Function
        Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return m_List(index)
        End Function
        Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            ' A name not in the collection gives index -1, so List throws
            ' ArgumentOutOfRangeException here, where the real collection throws
            ' IndexOutOfRangeException.
            Return m_List(IndexOf(parameterName))
        End Function
        Public Overrides Function IndexOf(ByVal value As Object) As Integer
            Return m_List.IndexOf(TryCast(value, OleDbParameter))
        End Function
        Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
            Return m_List.FindIndex(Function(P) String.Equals(P.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            m_List.Insert(index, CType(value, OleDbParameter))
        End Sub
        Public Overrides Sub Remove(ByVal value As Object)
            m_List.Remove(CType(value, OleDbParameter))
        End Sub
        Public Overrides Sub RemoveAt(ByVal index As Integer)
            m_List.RemoveAt(index)
        End Sub
        Public Overrides Sub RemoveAt(ByVal parameterName As String)
            m_List.RemoveAt(IndexOf(parameterName))
        End Sub
        Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            m_List(index) = CType(value, OleDbParameter)
        End Sub
        Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            m_List(IndexOf(parameterName)) = CType(value, OleDbParameter)
        End Sub
    End Class

End Namespace

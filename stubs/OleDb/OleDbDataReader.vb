' Stand-in for System.Data.OleDb.OleDbDataReader and OleDbDataAdapter: rows of the provider's
' reader with the column types the Jet / Excel / Oracle providers give (Text -> String,
' Integer/Long -> Int32, Short -> Int16, Double/Float -> Double, Date -> DateTime, NULL -> DBNull).
Imports System.Data.Common
Imports System.Globalization

Namespace System.Data.OleDb

    Public NotInheritable Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly m_Cmd As DbCommand
        Private ReadOnly m_Rdr As DbDataReader
        Private ReadOnly m_cnnClose As OleDbConnection
        Private m_Types() As Type               'Jet column types (SQLite); Nothing for SqlClient

        Friend Sub New(ByVal Cmd As DbCommand, ByVal Rdr As DbDataReader, ByVal cnnClose As OleDbConnection, ByVal bSqlite As Boolean)
            m_Cmd = Cmd
            m_Rdr = Rdr
            m_cnnClose = cnnClose
            If bSqlite Then SetTypes()
        End Sub

        ' The .NET type of each column from its declared (Jet, Oracle or Excel) type; expressions by their value.
        Private Sub SetTypes()
            ReDim m_Types(m_Rdr.FieldCount - 1)
            For I As Integer = 0 To m_Rdr.FieldCount - 1
                Dim strTyp As String = ""
                Try
                    strTyp = m_Rdr.GetDataTypeName(I)
                Catch
                End Try
                m_Types(I) = JetSql.TypeOfDeclared(strTyp)
                If m_Types(I) Is Nothing Then
                    m_Types(I) = m_Rdr.GetFieldType(I)
                    If m_Types(I) Is GetType(Long) Then m_Types(I) = GetType(Integer)      'Count(*), Sum of Long: Jet's Long
                    If m_Types(I) Is GetType(Single) Then m_Types(I) = GetType(Double)
                    If m_Types(I) Is Nothing OrElse m_Types(I) Is GetType(Object) OrElse m_Types(I) Is GetType(DBNull) Then m_Types(I) = GetType(String)
                End If
            Next
        End Sub

        Public Overrides Function Read() As Boolean
            Return m_Rdr.Read()
        End Function
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return m_Rdr.HasRows
            End Get
        End Property
        Public Overrides Sub Close()
            If m_Rdr.IsClosed Then Return
            m_Rdr.Close()
            m_Cmd.Dispose()
            If m_cnnClose IsNot Nothing Then m_cnnClose.Close()
        End Sub
        Public Overrides Function NextResult() As Boolean
            Dim b As Boolean = m_Rdr.NextResult()
            If b AndAlso m_Types IsNot Nothing Then SetTypes()
            Return b
        End Function
        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return m_Rdr.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return m_Rdr.RecordsAffected
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return m_Rdr.FieldCount
            End Get
        End Property
        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return m_Rdr.GetName(ordinal)
        End Function
        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            For I As Integer = 0 To FieldCount - 1
                If GetName(I) = name Then Return I
            Next
            For I As Integer = 0 To FieldCount - 1
                If String.Equals(GetName(I), name, StringComparison.OrdinalIgnoreCase) Then Return I
            Next
            Throw New IndexOutOfRangeException(name)
        End Function
        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            If m_Types Is Nothing Then Return m_Rdr.GetFieldType(ordinal)
            Return m_Types(ordinal)
        End Function
        ''' <summary>
        ''' Gives the underlying provider's declared name, such as Text(50) from SQLite or int from
        ''' SqlClient, not the DBTYPE_ names the real OleDbDataReader returns.
        ''' </summary>
        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return m_Rdr.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return m_Rdr.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            If m_Types Is Nothing Then Return m_Rdr.GetValue(ordinal)
            If m_Rdr.IsDBNull(ordinal) Then Return DBNull.Value
            Dim V As Object
            Try
                V = m_Rdr.GetValue(ordinal)
            Catch
                V = m_Rdr.GetString(ordinal)        'a value the SQLite reader cannot give as its declared type
            End Try
            Dim T As Type = m_Types(ordinal)
            If V Is Nothing OrElse TypeOf V Is DBNull Then Return DBNull.Value
            If T Is GetType(Double) AndAlso TypeOf V Is Single Then Return m_Rdr.GetDouble(ordinal)    'the 8-byte REAL SQLite holds
            If V.GetType() Is T Then Return V
            Try
                If T Is GetType(DateTime) AndAlso TypeOf V Is String Then Return DateTime.Parse(CStr(V), CultureInfo.InvariantCulture)
                If T Is GetType(String) AndAlso TypeOf V Is Byte() Then Return Text.Encoding.UTF8.GetString(CType(V, Byte()))
                Return Convert.ChangeType(V, T, CultureInfo.InvariantCulture)
            Catch
                Return V
            End Try
        End Function
        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Dim N As Integer = Math.Min(values.Length, FieldCount)
            For I As Integer = 0 To N - 1
                values(I) = GetValue(I)
            Next
            Return N
        End Function
        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        ''' <summary>
        ''' The typed getters convert whatever GetValue gives with VB conversions. So GetInt64 on an
        ''' Int32 column or GetString on a number succeeds, where the real reader throws
        ''' InvalidCastException.
        ''' </summary>
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return CBool(GetValue(ordinal))
        End Function
        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return CByte(GetValue(ordinal))
        End Function
        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return CChar(GetValue(ordinal))
        End Function
        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As DateTime
            Return CDate(GetValue(ordinal))
        End Function
        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return CDec(GetValue(ordinal))
        End Function
        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return CDbl(GetValue(ordinal))
        End Function
        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return CSng(GetValue(ordinal))
        End Function
        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return m_Rdr.GetGuid(ordinal)
        End Function
        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return CShort(GetValue(ordinal))
        End Function
        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return CInt(GetValue(ordinal))
        End Function
        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return CLng(GetValue(ordinal))
        End Function
        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return CStr(GetValue(ordinal))
        End Function
        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return m_Rdr.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return m_Rdr.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function
        ''' <summary>
        ''' Returns the underlying provider's schema table. Its DataType column can therefore differ
        ''' from GetFieldType, which follows the Jet types chosen in SetTypes.
        ''' </summary>
        Public Overrides Function GetSchemaTable() As DataTable
            Return m_Rdr.GetSchemaTable()
        End Function
    End Class

    ''' <summary>
    ''' Only SelectCommand is given its OleDb type here. The real adapter also types InsertCommand,
    ''' UpdateCommand and DeleteCommand and raises RowUpdating and RowUpdated.
    ''' </summary>
    Public NotInheritable Class OleDbDataAdapter
        Inherits DbDataAdapter

        Public Sub New()
        End Sub
        Public Sub New(ByVal selectCommand As OleDbCommand)
            MyBase.SelectCommand = selectCommand
        End Sub
        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            MyBase.SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub
        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            MyBase.SelectCommand = New OleDbCommand(selectCommandText, New OleDbConnection(selectConnectionString))
        End Sub
        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return CType(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property
    End Class

End Namespace

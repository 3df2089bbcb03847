' Stand-in for the ADOX COM library (ADO Extensions for DDL): Catalog, Tables, Table, Columns,
' Column, Properties, Indexes, Index, Keys, Key and the type / key constants the suite calls.
' Catalog.Create makes the empty database file (an SQLite file, as the OleDb stand-in reads Jet
' databases); Tables.Append issues the CREATE TABLE with the table's columns, keys and indexes.
Imports System.Data.Common
Imports System.IO

Namespace ADOX

    ''' <summary>
    ''' Only these four types are declared, and SqlType maps any other value to VARCHAR; ADOX itself
    ''' defines many more.
    ''' </summary>
    Public Enum DataTypeEnum
        adSmallInt = 2
        adInteger = 3
        adDouble = 5
        adVarWChar = 202
    End Enum

    Public Enum KeyTypeEnum
        adKeyPrimary = 1
        adKeyForeign = 2
        adKeyUnique = 3
    End Enum

    Public Class Catalog
        Private m_Conn As ADODB.Connection
        Public ReadOnly Property Tables As New Tables(Me)

        ' Makes the empty database at the connection string's Data Source and connects to it.
        Public Function Create(ByVal ConnectString As String) As Object
            Dim Csb As New DbConnectionStringBuilder()
            Csb.ConnectionString = ConnectString
            Dim strFile As String = If(Csb.ContainsKey("Data Source"), CStr(Csb("Data Source")).Trim(), "")
            If Path.DirectorySeparatorChar = "/"c Then strFile = strFile.Replace("\"c, "/"c)
            If strFile = "" Then Throw New ArgumentException("No Data Source in the connection string.")
            If File.Exists(strFile) Then Throw New IOException("Database already exists.")
            File.Create(strFile).Close()            'an empty file is an empty SQLite database
            ActiveConnection = ConnectString
            Return m_Conn
        End Function

        ' An ADODB.Connection; a connection string opens one; Nothing closes the catalog's connection.
        Public Property ActiveConnection As Object
            Get
                Return m_Conn
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is String Then
                    Dim Conn As New ADODB.Connection
                    Conn.Open(CStr(value))
                    value = Conn
                End If
                If value Is Nothing AndAlso m_Conn IsNot Nothing Then m_Conn.Close()
                m_Conn = CType(value, ADODB.Connection)
            End Set
        End Property

        Friend Sub Execute(ByVal strSql As String)
            m_Conn.Execute(strSql)
        End Sub
    End Class

    Public Class Tables
        Private ReadOnly m_Cat As Catalog
        Private ReadOnly m_List As New List(Of Table)
        Friend Sub New(ByVal Cat As Catalog)
            m_Cat = Cat
        End Sub
        Public Sub Append(ByVal Item As Object)
            ' Only Append is given and the list is never read, so tables cannot be looked up or
            ' deleted through this collection as they can in ADOX.
            Dim Tbl As Table = CType(Item, Table)
            Tbl.ParentCatalog = m_Cat
            Tbl.Create()
            m_List.Add(Tbl)
        End Sub
    End Class

    Friend Module Ddl
        Public Function Q(ByVal strName As String) As String
            Return "[" & strName & "]"
        End Function
        Public Function QList(ByVal Cols As Columns) As String
            Return String.Join(", ", Cols.List.Select(Function(C) Q(C.Name)))
        End Function
    End Module

    Public Class Table
        Public Property Name As String = ""
        Public Property ParentCatalog As Catalog
        Public ReadOnly Property Columns As New Columns
        Public ReadOnly Property Indexes As New Indexes(Me)
        Public ReadOnly Property Keys As New Keys(Me)
        Friend bCreated As Boolean

        ' CREATE TABLE with the columns, the primary key (index or key), unique and foreign keys; then the other indexes.
        Friend Sub Create(Optional ByVal strAs As String = Nothing)
            Dim Parts As New List(Of String)
            For Each C As Column In Columns.List
                Parts.Add(Q(C.Name) & " " & C.SqlType() & If(C.Nullable, "", " NOT NULL"))
            Next
            For Each Ix As Index In Indexes.List.Where(Function(X) X.PrimaryKey)
                Parts.Add("CONSTRAINT " & Q(Ix.Name) & " PRIMARY KEY (" & QList(Ix.Columns) & ")")
            Next
            For Each K As Key In Keys.List
                Select Case K.Type
                    Case KeyTypeEnum.adKeyPrimary : Parts.Add("CONSTRAINT " & Q(K.Name) & " PRIMARY KEY (" & QList(K.Columns) & ")")
                    Case KeyTypeEnum.adKeyUnique : Parts.Add("CONSTRAINT " & Q(K.Name) & " UNIQUE (" & QList(K.Columns) & ")")
                    Case KeyTypeEnum.adKeyForeign
                        Parts.Add("CONSTRAINT " & Q(K.Name) & " FOREIGN KEY (" & QList(K.Columns) & ") REFERENCES " & Q(K.RelatedTable) &
                                  " (" & String.Join(", ", K.Columns.List.Select(Function(C) Q(If(C.RelatedColumn, C.Name)))) & ")")
                End Select
            Next
            ParentCatalog.Execute("CREATE TABLE " & Q(If(strAs, Name)) & " (" & String.Join(", ", Parts) & ")")
            If strAs IsNot Nothing Then Return
            For Each Ix As Index In Indexes.List.Where(Function(X) Not X.PrimaryKey)
                Ix.Create(Me)
            Next
            bCreated = True
        End Sub

        ' A key added to a table already in the database: SQLite cannot add constraints, so the table
        ' is made again with it and its rows copied over.
        Friend Sub Remake()
            Dim strTmp As String = Name & "_ADOX_tmp"
            Create(strTmp)
            ParentCatalog.Execute("INSERT INTO " & Q(strTmp) & " SELECT * FROM " & Q(Name))
            ParentCatalog.Execute("DROP TABLE " & Q(Name))
            ParentCatalog.Execute("ALTER TABLE " & Q(strTmp) & " RENAME TO " & Q(Name))
            For Each Ix As Index In Indexes.List.Where(Function(X) Not X.PrimaryKey)
                Ix.Create(Me)
            Next
        End Sub
    End Class

    Public Class [Property]
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class Properties
        Private ReadOnly m_List As New List(Of [Property])
        Default Public ReadOnly Property Item(ByVal Index As Object) As [Property]
            Get
                ' A name not in the list adds a new empty property instead of failing, unlike
                ' ADOX, which raises an error for a name its collection lacks. As a result,
                ' Nullable reads Nothing when it was never set.
                If Not TypeOf Index Is String Then Return m_List(CInt(Index))
                Dim P As [Property] = m_List.Find(Function(X) String.Equals(X.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                If P Is Nothing Then
                    P = New [Property] With {.Name = CStr(Index)}
                    m_List.Add(P)
                End If
                Return P
            End Get
        End Property
    End Class

    Public Class Column
        Public Property Name As String = ""
        Public Property Type As DataTypeEnum = DataTypeEnum.adVarWChar
        Public Property DefinedSize As Integer
        Public Property ParentCatalog As Catalog
        Public Property RelatedColumn As String
        Public ReadOnly Property Properties As New Properties

        Public Sub let_ParentCatalog(ByVal Cat As Catalog)
            ParentCatalog = Cat
        End Sub

        ' ADOX columns are required unless their Nullable property is set.
        Friend ReadOnly Property Nullable As Boolean
            Get
                Dim V As Object = Properties("Nullable").Value
                Return V IsNot Nothing AndAlso CBool(V)
            End Get
        End Property

        Friend Function SqlType() As String
            Select Case Type
                Case DataTypeEnum.adSmallInt : Return "SMALLINT"
                Case DataTypeEnum.adInteger : Return "LONG"      'not INTEGER: an INTEGER key would order the rows by key
                Case DataTypeEnum.adDouble : Return "DOUBLE"
                Case Else : Return "VARCHAR(" & If(DefinedSize > 0, DefinedSize, 255).ToString() & ")"
            End Select
        End Function
    End Class

    Public Class Columns
        Friend ReadOnly List As New List(Of Column)

        ' Item: a Column, or the name of a new column of the given type and size.
        Public Sub Append(ByVal Item As Object, Optional ByVal Type As DataTypeEnum = DataTypeEnum.adVarWChar, Optional ByVal DefinedSize As Integer = 0)
            ' Appending only adds the column to the list, even when the table is already in the
            ' database. ADOX, by contrast, adds the column to an existing table.
            If TypeOf Item Is Column Then
                List.Add(CType(Item, Column))
            Else
                List.Add(New Column With {.Name = CStr(Item), .Type = Type, .DefinedSize = DefinedSize})
            End If
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Column
            Get
                If Not TypeOf Index Is String Then Return List(CInt(Index))
                Dim C As Column = List.Find(Function(X) String.Equals(X.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                If C Is Nothing Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & CStr(Index))
                Return C
            End Get
        End Property
    End Class

    Public Class Index
        Public Property Name As String = ""
        Public Property PrimaryKey As Boolean
        Public Property Unique As Boolean
        Public ReadOnly Property Columns As New Columns

        Friend Sub Create(ByVal Tbl As Table)
            Tbl.ParentCatalog.Execute("CREATE " & If(Unique, "UNIQUE ", "") & "INDEX " & Q(Name) & " ON " & Q(Tbl.Name) & " (" & QList(Columns) & ")")
        End Sub
    End Class

    Public Class Indexes
        Private ReadOnly m_Tbl As Table
        Friend ReadOnly List As New List(Of Index)
        Friend Sub New(ByVal Tbl As Table)
            m_Tbl = Tbl
        End Sub
        Public Sub Append(ByVal Item As Object, Optional ByVal Columns As Object = Nothing)
            Dim Ix As Index = TryCast(Item, Index)
            If Ix Is Nothing Then
                Ix = New Index With {.Name = CStr(Item)}
                Ix.Columns.Append(Columns)
            End If
            List.Add(Ix)
            If m_Tbl.bCreated Then
                If Ix.PrimaryKey Then m_Tbl.Remake() Else Ix.Create(m_Tbl)
            End If
        End Sub
    End Class

    Public Class Key
        Public Property Name As String = ""
        Public Property Type As KeyTypeEnum = KeyTypeEnum.adKeyPrimary
        Public Property RelatedTable As String = ""
        Public ReadOnly Property Columns As New Columns
    End Class

    Public Class Keys
        Private ReadOnly m_Tbl As Table
        Friend ReadOnly List As New List(Of Key)
        Friend Sub New(ByVal Tbl As Table)
            m_Tbl = Tbl
        End Sub

        ' Item: a Key (the other arguments are then not used), or the name of a new key.
        Public Sub Append(ByVal Item As Object, Optional ByVal Type As KeyTypeEnum = KeyTypeEnum.adKeyPrimary, Optional ByVal Column As Object = Nothing,
                          Optional ByVal RelatedTable As String = "", Optional ByVal RelatedColumn As String = "")
            Dim K As Key = TryCast(Item, Key)
            If K Is Nothing Then
                K = New Key With {.Name = CStr(Item), .Type = Type, .RelatedTable = RelatedTable}
                K.Columns.Append(Column)
                If RelatedColumn <> "" Then K.Columns(0).RelatedColumn = RelatedColumn
            End If
            List.Add(K)
            If m_Tbl.bCreated Then m_Tbl.Remake()
        End Sub
    End Class

End Namespace

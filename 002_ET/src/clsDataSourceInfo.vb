''' <summary>
''' One data source's connection settings, read and written under two sets of names that hold the same
''' values. The creation forms and the .etd files use IDatabaseType (1 Access, 2 SQL Server, 3 Excel,
''' 4 Oracle, 5 MySql), strDbFile, strExcelFile, strServer, strDatabase, strUsername, strPassword and
''' IAuthType (1 Windows, 2 SQL Server). ETCreator's clsDataSource and ETR use IDBTyp (eDBType), gDSN (the
''' Access file, the Excel file, or else the server), gCat, gUsn, gPwd and gSqlServerAuthType.
''' </summary>
Public Class clsDataSourceInfo
    Inherits MDA.clsDBAccessInfo    ' strDbFile, IDatabaseType, strServer, strDatabase, strUsername, strPassword, IAuthType
    Public strExcelFile As String = ""
    Public IsMDA As Boolean = False  ' True when the info names an MDA database rather than a data source

    Public Property IDBTyp() As eDBType
        Get
            Select Case IDatabaseType
                Case 2 : Return eDBType.SqlServer
                Case 3 : Return eDBType.Excel
                Case 4 : Return eDBType.Oracle
                Case 5 : Return eDBType.MySql
                Case Else : Return eDBType.Access
            End Select
        End Get
        Set(ByVal Value As eDBType)
            Select Case Value
                Case eDBType.SqlServer : IDatabaseType = 2
                Case eDBType.Excel : IDatabaseType = 3
                Case eDBType.Oracle : IDatabaseType = 4
                Case eDBType.MySql : IDatabaseType = 5
                Case Else : IDatabaseType = 1
            End Select
        End Set
    End Property

    Public Property gDSN() As String
        Get
            If IDatabaseType = 1 Then Return strDbFile
            If IDatabaseType = 3 Then Return strExcelFile
            Return strServer
        End Get
        Set(ByVal Value As String)
            If IDatabaseType = 1 Then
                strDbFile = Value
            ElseIf IDatabaseType = 3 Then
                strExcelFile = Value
            Else
                strServer = Value
            End If
        End Set
    End Property

    Public Property gCat() As String
        Get
            Return strDatabase
        End Get
        Set(ByVal Value As String)
            strDatabase = Value
        End Set
    End Property

    Public Property gUsn() As String
        Get
            Return strUsername
        End Get
        Set(ByVal Value As String)
            strUsername = Value
        End Set
    End Property

    Public Property gPwd() As String
        Get
            Return strPassword
        End Get
        Set(ByVal Value As String)
            strPassword = Value
        End Set
    End Property

    ''' <summary>"Sql Server" when IAuthType is 2, else "Windows".</summary>
    Public Property gSqlServerAuthType() As String
        Get
            If IAuthType = 2 Then Return "Sql Server"
            Return "Windows"
        End Get
        Set(ByVal Value As String)
            If LCase(Value) = "sql server" Then IAuthType = 2 Else IAuthType = 1
        End Set
    End Property

    Public Sub Clear()
        Call New clsDataSourceInfo().CopyTo(Me)
    End Sub

    ''' <summary>Copies every value into DSI2; strExcelFile too when DSI2 is a clsDataSourceInfo.</summary>
    Public Sub CopyTo(ByVal DSI2 As MDA.clsDBAccessInfo)
        Copy(DSI2)
        If TypeOf DSI2 Is clsDataSourceInfo Then CType(DSI2, clsDataSourceInfo).strExcelFile = strExcelFile
    End Sub

End Class

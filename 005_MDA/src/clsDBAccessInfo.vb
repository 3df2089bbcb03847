''' <summary>
''' Holds the settings for reaching a database: a file path, a server, a database name, credentials,
''' an authentication code, and a flag for writing the username and password. SetSS and GetSS move
''' the server fields in and out as one group and leave strDbFile and IDatabaseType untouched. Copy
''' pushes every field into another instance.
''' </summary>
Public Class clsDBAccessInfo
    Public strDbFile As String = ""
    ''' <summary>
    ''' IDatabaseType and IAuthType both start at 1, so a new instance carries those codes until
    ''' they are changed.
    ''' </summary>
    Public IDatabaseType As Integer = 1
    Public strServer As String = ""
    Public strDatabase As String = ""
    Public strUsername As String = ""
    Public strPassword As String = ""
    Public IAuthType As Integer = 1
    Public bWriteUsernamePassword As Boolean = True

    Public Sub SetSS(strServerI As String, strDatabaseI As String, strUsernameI As String, strPasswordI As String, IAuthTypeI As Integer, bWUP As Boolean)  'Sql Server
        strServer = strServerI
        strDatabase = strDatabaseI
        strUsername = strUsernameI
        strPassword = strPasswordI
        IAuthType = IAuthTypeI
        bWriteUsernamePassword = bWUP
    End Sub

    ''' <summary>
    ''' The values come back through ByRef parameters, so the caller's variables are overwritten
    ''' with the stored settings.
    ''' </summary>
    Public Sub GetSS(ByRef strServerI As String, ByRef strDatabaseI As String, ByRef strUsernameI As String, ByRef strPasswordI As String, ByRef IAuthTypeI As Integer, ByRef bWUP As Boolean) 'Sql Server
        strServerI = strServer
        strDatabaseI = strDatabase
        strUsernameI = strUsername
        strPasswordI = strPassword
        IAuthTypeI = IAuthType
        bWUP = bWriteUsernamePassword
    End Sub

    ''' <summary>
    ''' Copy writes from this instance into DBInfo2, not the other way round. A Nothing target is
    ''' ignored without an error.
    ''' </summary>
    Public Sub Copy(DBInfo2 As clsDBAccessInfo)

        If DBInfo2 IsNot Nothing Then
            DBInfo2.strDbFile = strDbFile
            DBInfo2.IDatabaseType = IDatabaseType
            DBInfo2.strServer = strServer
            DBInfo2.strDatabase = strDatabase
            DBInfo2.strUsername = strUsername
            DBInfo2.strPassword = strPassword
            DBInfo2.IAuthType = IAuthType
            DBInfo2.bWriteUsernamePassword = bWriteUsernamePassword
        End If

    End Sub

End Class

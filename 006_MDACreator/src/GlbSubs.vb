''' <summary>
''' Globals of the table-making forms: the connection the server forms fill in (gDSN the server or
''' file, gCat the catalog), loop rows and columns, and the table helpers.
''' </summary>
Public Module GlbSubs
    Public gDSN, gCat, gUsn, gPwd As String
    Public gSqlServerAuthType As String 'Sql Server or Windows
    Public Row As DataRow
    Public Col As DataColumn

    Public Function AB(ByVal S As String) As String
        'adds [] to table or field name if they do not exist
        Return GenSubs.GSubs.AddBraket(S)
    End Function

    Public Function AddTableName(ByVal Tabl As String, ByVal Fld As String) As String
        'field of a joined table as [Table].[Field]
        Return AB(Tabl) & "." & AB(Fld)
    End Function

    Public Function OpenTable(ByVal Sql As String, ByRef DataTbl As DataTable, ByVal cnn As OleDb.OleDbConnection) As Boolean
        Return GenSubs.GSubs.OpenTable(Sql, DataTbl, cnn)
    End Function
End Module

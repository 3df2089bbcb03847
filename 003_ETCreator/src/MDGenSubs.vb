' The names the creation code takes from MDGenSubs: its GSubs is GenSubs.GSubs, its clsDataSource is
' this project's (clsDataSource.vb), and the codes are those held in ET.clsDataSourceInfo.
Namespace Global.MDGenSubs

    Public Class GSubs
        Inherits GenSubs.GSubs
    End Class

    ' IDatabaseType codes, as frmDBSelector sets them (1 Access, 3 Excel).
    Public Enum enumDatabaseType
        edtAccessOlderDatabase = 1
        edtExcel2007OrNewerworkbook = 3
    End Enum

    ' IAuthType codes: 1 Windows, 2 SQL Server.
    Public Enum enumAuthenticationType
        eatWindows = 1
        eatSqlServer = 2
    End Enum

    Public Enum IAUTHTYPES
        clsWindows = 1
        clSqlServer = 2
    End Enum

End Namespace

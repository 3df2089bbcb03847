''' <summary>
''' Database kinds of clsMDAEleTab.IDBTyp, which is clsDBAccessInfo.IDatabaseType - 1 (clsMDA.DbOpen):
''' Access 0, SQL Server 1; the others as in the suite's eDBType.
''' </summary>
Public Enum DBType
    Access
    SQLServer
    Oracle
    MySQL = 4
End Enum

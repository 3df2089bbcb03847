''' <summary>
''' Names five database or data-source kinds; members take implicit values 0 to 4 in declared order,
''' so reordering changes them.
''' </summary>
Public Enum eDBType
    Access
    SqlServer
    Oracle
    Excel
    MySql
End Enum

''' <summary>
''' Holds default folder paths, SQL Server server and database names, and a database name, each
''' starting empty.
''' </summary>
Public Class clsPref

    Public DefSFDir As String = ""
    Public DefEtdDir As String = ""
    Public DefExDir As String = ""
    Public DefMDA_DB_Dir As String = ""
    Public DefDataSourceDir As String = ""
    Public DefSqlServerServer As String = ""
    Public DefSqlServerDatabase As String = ""
    Public DefMDADB As String = ""
    Public MDAccessDir As String = ""

End Class

Option Explicit On
Option Strict On

Public Class clsPref

  Public DefSFDir As String = ""                          ' Last Structure File directory
  Public DefEtdDir As String = ""                         ' Last Extended Type Dir
  Public DefExDir As String = ""                          ' Last generated Export directory
  Public DefMDA_DB_Dir As String = ""                     ' Last access to MDA_DB.mdb directory.
  Public DefDataSourceDir As String = ""                  ' Last Data Source Directory from DB -> Structure
  Public DefSqlServerServer As String = ""                ' Last Server for Data Source | MDA_DB.mdb 
  Public DefSqlServerDatabase As String = ""              ' Last Database for Data Source | MDA_DB.mdb 
  Public DefMDADB As String = ""                          ' Last Access to the current MDADb file.
  Public MDAccessDir As String = ""                       ' Last MS Access DB Location.

End Class

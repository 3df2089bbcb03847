Option Explicit On
Option Strict On

Public Class clsPref
  Inherits MDA_Creator.clsPref                            ' DefSFDir, DefEtdDir, DefExDir, DefMDA_DB_Dir, DefDataSourceDir,
                                                          ' DefSqlServerServer, DefSqlServerDatabase, DefMDADB, MDAccessDir
  Public DefSDSDBI As New ET.clsDataSourceInfo            ' Default Sql Server Data Source
  Public DefMDADBI As New ET.clsDataSourceInfo            ' Default MDA Database

End Class

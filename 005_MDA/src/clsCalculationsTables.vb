' Prepares a database for calculations by creating two tables, one for calculation definitions and
' one for intermediate totals, and by adding an element-type column to every dimension table. The
' constructor keeps the clsDatabase and its connection. Create checks DB.TableExists or
' DB.ColumnExists before sending each statement through DB.GenNonQuerySql, so calling it again
' skips anything that already exists.
Imports System.Data.OleDb
Public Class clsCalculationsTables

    Public DB As clsDatabase
    Public Cnn As OleDbConnection
    Public Cmd As OleDbCommand
    Public Dr As OleDbDataReader

    Sub New(ByVal DBin As clsDatabase)
        DB = DBin
        Cnn = DBin.Cnn
    End Sub

    Sub Create()

        ' Add MDA_ tables.
        ' Allocate variables.

        Dim i As Integer
        Dim sSql As String

        ' Add MDA_Calculations table for calculation definitions.

        If DB.TableExists("MDA_Calculations") = False Then

            ' Each definition row is keyed by dimension number and item ID, and carries a type
            ' code and up to four 255-character text values.
            sSql = "CREATE TABLE MDA_Calculations " & _
                    "(Dimension_No INTEGER ," & _
                    "Item_ID INTEGER ," & _
                    "Calc_Type INTEGER ," & _
                    "Val1 CHAR(255)," & _
                    "Val2 CHAR(255)," & _
                    "Val3 CHAR(255)," & _
                    "Val4 CHAR(255))"

            ' Any error from the CREATE is swallowed, so Create still goes on to the remaining
            ' table and the dimension columns.
            Try
                DB.GenNonQuerySql(sSql)
            Catch
            End Try

        End If

        ' Add MDA_Calculations_Agg table for intermediate calculation totals.

        If DB.TableExists("MDA_Calculations_Agg") = False Then

            sSql = "CREATE TABLE MDA_Calculations_Agg " & _
                    "(ID CHAR(36) ," & _
                    "Val1 CHAR(255))"

            Try
                DB.GenNonQuerySql(sSql)
            Catch
            End Try

        End If

        ' Add MDA_Element_Type column to dimension tables.

        For i = 1 To DB.NDim

            ' The loop covers dimensions 1 to DB.NDim, so an NDim of 0 touches no table. Only
            ' tables that lack the column are altered, so element types already set are never
            ' overwritten on a later run.
            If DB.ColumnExists("MDA_Element_Type", DB.DimTit(i)) = False Then

                ' The brackets let table titles that contain spaces be used.
                sSql = "Alter Table [" & DB.DimTit(i) & "] Add MDA_Element_Type CHAR(50) "

                Try
                    DB.GenNonQuerySql(sSql)
                Catch
                End Try

                ' Every existing row is marked 'Base_Element' right after the column is added. If
                ' the ALTER failed, this update fails too and the error is ignored.
                sSql = "Update [" & DB.DimTit(i) & "] set MDA_Element_Type = 'Base_Element'"

                Try
                    DB.GenNonQuerySql(sSql)
                Catch
                End Try

            End If

        Next i

    End Sub

End Class

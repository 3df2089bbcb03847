Imports System.Data.OleDb

''' <summary>
''' One calculated element of a dimension, as stored in MDA_Calculations (Calc_Type, Val1-Val4).
''' Aggregation and Subtraction keep their element IDs, and SumAtributeCombos its attribute names and
''' values, in MDA_Calculations_Agg under GUID keys held in Value1 / Value2; List, List2 and List3 are
''' the lists read from there (or built) in memory.
''' </summary>
Public Class clsCalculation
    Public Title As String = ""
    Public IType As CalcType
    Public Value1 As String = ""
    Public Value2 As String = ""
    Public Value3 As String = ""
    Public Value4 As String = ""
    Public List As New ArrayList
    Public List2 As New ArrayList
    Public List3 As New ArrayList
    Public bAdded As Boolean = False
    Public bEdited As Boolean = False
    Private Const AggTableName As String = "MDA_Calculations_Agg"

    'Element IDs stored under key strET
    Public Sub GetAggElements(ByVal EleElementTab As clsMDAEleTab, ByVal strET As String, ByVal ColEle As ArrayList)
        Dim Obj As Object
        ColEle.Clear()
        For Each Obj In ReadAgg(EleElementTab.cnn, strET)
            ColEle.Add(CInt(Obj))
        Next
    End Sub
    Public Sub PutAggElements(ByVal EleElementTab As clsMDAEleTab, ByVal strET As String, ByVal ColEle As ArrayList)
        WriteAgg(EleElementTab.cnn, strET, ColEle)
    End Sub

    'Attribute names (List) or values (List2) of a combination, in the order they were put
    Public Sub GetAtrComboValues(ByVal cnn As OleDbConnection, ByVal strKey As String, ByVal ColVals As ArrayList)
        ColVals.Clear()
        ColVals.AddRange(ReadAgg(cnn, strKey))
    End Sub
    Public Sub PutAtrComboValues(ByVal cnn As OleDbConnection, ByVal strKey As String, ByVal ColVals As ArrayList)
        WriteAgg(cnn, strKey, ColVals)
    End Sub

    'Deletes the rows stored under this calculation's keys
    Public Sub ClearOut(ByVal cnn As OleDbConnection)
        For Each strKey As String In New String() {Value1, Value2}
            If Len(Trim(strKey)) = 0 Then Continue For
            Using Cmd As New OleDbCommand("Delete from " & AggTableName & " Where ID = ?", cnn)
                Cmd.Parameters.AddWithValue("?", Trim(strKey))
                Try
                    Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error deleting " & AggTableName & " Recs.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End Using
        Next
    End Sub

    'Fills Target (made when Nothing) with a copy of this calculation; the lists are copied, not shared
    Public Sub CopyTo(ByRef Target As clsCalculation)
        If Target Is Nothing Then Target = New clsCalculation
        Target.Title = Title
        Target.IType = IType
        Target.Value1 = Value1
        Target.Value2 = Value2
        Target.Value3 = Value3
        Target.Value4 = Value4
        Target.List = New ArrayList(List)
        Target.List2 = New ArrayList(List2)
        Target.List3 = New ArrayList(List3)
        Target.bAdded = bAdded
        Target.bEdited = bEdited
    End Sub

    Private Function ReadAgg(ByVal cnn As OleDbConnection, ByVal strKey As String) As ArrayList
        Dim Vals As New ArrayList
        Using Cmd As New OleDbCommand("Select Val1 from " & AggTableName & " Where ID = ?", cnn)
            Cmd.Parameters.AddWithValue("?", Trim(strKey))
            Try
                Using Dr As OleDbDataReader = Cmd.ExecuteReader()
                    While Dr.Read()
                        Vals.Add(Dr(0).ToString.Trim)
                    End While
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error reading " & AggTableName & " Recs.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
        Return Vals
    End Function
    Private Sub WriteAgg(ByVal cnn As OleDbConnection, ByVal strKey As String, ByVal ColVals As ArrayList)
        For Each Obj As Object In ColVals
            Using Cmd As New OleDbCommand("Insert into " & AggTableName & " (ID, Val1) values (?, ?)", cnn)
                Cmd.Parameters.AddWithValue("?", Trim(strKey))
                Cmd.Parameters.AddWithValue("?", Obj.ToString)
                Try
                    Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error adding " & AggTableName & " rec.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
            End Using
        Next
    End Sub
End Class

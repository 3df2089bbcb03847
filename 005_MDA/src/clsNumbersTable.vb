Imports System.Data.OleDb
Imports System.Globalization

Public Class clsNumbersTable
    Public DB As clsDatabase
    Public Dr As OleDbDataReader
    Public Sub New(ByVal DBin As clsDatabase)
        DB = DBin
    End Sub
    ''' <summary>
    ''' Columns go in this order: Numbers_ID, one &lt;title&gt;_ID per dimension in DimTit order,
    ''' the Numbers value, then NA. Insert writes positionally in the same order.
    ''' </summary>
    Public Sub Create(ByVal DimTit() As String, ByVal NDim As Integer)
        Try
            Dim Sql As String
            Sql = "CREATE TABLE Numbers ( " & _
                      "Numbers_ID int  PRIMARY KEY CLUSTERED, "
            For I As Integer = 1 To NDim
                Sql = Sql & GSubs.AddBraket(DimTit(I) & "_ID") & " int, "
            Next
            Sql = Sql & "Numbers float, "
            Sql = Sql & "NA smallint) "
            DB.GenNonQuerySql(Sql)
        Catch ex As Exception
            MessageBox.Show("Problem on the Create")
        End Try
    End Sub
    Public Function Exists(ByVal ID As Integer) As Boolean
        Dr = DB.GenGetReader("Select Numbers from Numbers Where Numbers_ID=" & ID.ToString)
        Dim bHasRows As Boolean = Dr.HasRows
        Dr.Close()
        Return bHasRows
    End Function
    Public Function Read(ByVal ID As Integer) As Double
        Dim dblValue As Double = 0.0
        ' Gives 0.0 when no row has this ID.
        Dr = DB.GenGetReader("Select Numbers from Numbers Where Numbers_ID=" & ID.ToString)
        If Dr.Read() Then
            dblValue = Dr("Numbers")
        End If
        Dr.Close()
        Return dblValue
    End Function
    ''' <summary>
    ''' IEP(1) to IEP(NDim) are the element IDs in dimension order, and NA is always written as 0.
    ''' For example, ID 7, IEP 3 and 5, and value 1.5 give "Insert into Numbers Values (7,3,5,1.5,0)
    ''' ".
    ''' </summary>
    Public Sub Insert(ByVal ID As Integer, ByVal NDim As Integer, ByVal IEP() As Integer, ByVal dblValue As Double)
        Dim sql As String
        sql = ID.ToString & ","
        For I As Integer = 1 To NDim
            sql = sql & IEP(I).ToString & ","
        Next
        ' Invariant culture keeps the decimal point a period whatever the user's regional
        ' settings.
        sql = sql & dblValue.ToString(CultureInfo.InvariantCulture)

        sql = sql & ",0"

        'Do the Insert
        DB.GenNonQuerySql("Insert into Numbers Values (" & sql & ") ")
    End Sub
    Public Sub Update(ByVal ID As Integer, ByVal dblValue As Double)
        DB.GenNonQuerySql("Update Numbers Set Numbers=" & dblValue.ToString(CultureInfo.InvariantCulture) & " where Numbers_ID=" & ID.ToString)
    End Sub
    '-------------------------------------------------------------------------------------------
    '  Delete
    '  Delete Record when one of the dimension elements is deleted
    '-------------------------------------------------------------------------------------------
    Public Sub Delete(ByVal ID As Integer)

        DB.GenNonQuerySql("Delete From Numbers where Numbers_ID=" & ID.ToString)
      
    End Sub

End Class

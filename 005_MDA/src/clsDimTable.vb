Imports System.Data.OleDb

''' <summary>
''' One instance per dimension. The table and its title column both take the dimension's name, and
''' the key column is that name plus "_ID".
''' </summary>
Public Class clsDimTable   'Dimension Table
    Public DB As clsDatabase
    Public Dr As OleDbDataReader
    Public MaxTitLen As Integer = 40
    Public DimTit As String
    Public NAtrs As Integer         'Number of Dimension Attributes 
    Public Atrs() As String         'Dimension Attributes
    Private Sql As String

    Public Sub New(ByVal DBin As clsDatabase, ByVal DimTitI As String)
        DB = DBin
        DimTit = DimTitI
    End Sub
    '---------------------------------------------------------------
    ' Create the Dimension
    '---------------------------------------------------------------
    Public Sub Create(ByVal NAtrsI As Integer, ByVal AtrsI() As String)
        Try
            NAtrs = NAtrsI
            Atrs = AtrsI
            Dim strSql As String

            ' Build Create Table Command
            strSql = "CREATE TABLE " & GSubs.AddBraket(DimTit) _
                        & "( " & GSubs.AddBraket(DimTit & "_ID") & " " & _
                              "int PRIMARY KEY CLUSTERED" & ", " & _
                              GSubs.AddBraket(DimTit) & " varchar(" & MaxTitLen.ToString & "), "
            If NAtrs > 3 Then
                For I As Integer = 3 To NAtrs - 1                               ' 3 reserved fields, actual field use starts at 3
                    strSql = strSql & GSubs.AddBraket(GSubs.RQ(Atrs(I))) & " varchar(50) NULL, "     'Use RQ to place a request if weird characters in name
                Next
            End If
            strSql = strSql & "MDA_Element_Type varchar(15))"

            DB.GenNonQuerySql(strSql)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    '----------------------------------------------------------------------------------
    ' Get All Dimension Elements
    '----------------------------------------------------------------------------------
    Public Function GetAllElements() As DataTable
        Dim dt As New DataTable
        Dim strSql As String
        ' All columns and rows come back in one DataTable through the shared Cnn.
        strSql = "Select * from " & GSubs.AddBraket(DimTit) & " "
        dt = DB.GetTab(strSql, "ElementTitles")
        Return dt
    End Function
    '----------------------------------------------------------------------------------
    ' Read Dimension Element, given ID
    '----------------------------------------------------------------------------------
    Public Function Read(ByVal ID As Integer) As String
        Dim strSql As String = "Select " & GSubs.AddBraket(DimTit) & " from " & GSubs.AddBraket(DimTit) & " Where " & _
                        GSubs.AddBraket(DimTit & "_ID") & "=" & ID.ToString
        Dr = DB.GenGetReader(strSql)
        Dr.Read()
        ' The title column has the same name as the table.
        Dim EleTit As String = Dr(DimTit)
        Dr.Close()
        Return EleTit
    End Function
    '----------------------------------------------------------------------------------
    ' Read Dimension Attribute, given ID
    '----------------------------------------------------------------------------------
    Public Function ReadAttribute(ByVal IRec As Integer, ByVal Attribute As String) As String
        Dim strSql As String = "Select " & GSubs.AddBraket(Attribute) & " from " & GSubs.AddBraket(DimTit) & " Where " & _
                        GSubs.AddBraket(DimTit & "_ID") & "=" & IRec.ToString
        Dr = DB.GenGetReader(strSql)
        Dr.Read()
        Dim Atr As String = Dr(Attribute)
        Dr.Close()
        Return Atr
    End Function
    '----------------------------------------------------------------------------------
    ' Insert All Elements from Array 
    '----------------------------------------------------------------------------------
    Public Sub InsertAll(ByVal NElmt As Integer, ByVal EleTit() As String)
        For I As Integer = 1 To NElmt
            Insert(I, EleTit(I), 0, Nothing, "Base_Element")
        Next
    End Sub
    '----------------------------------------------------------------------------------
    ' Insert New Dimension Element  
    '----------------------------------------------------------------------------------
    Public Sub Insert(ByVal J As Integer, ByVal EleTit As String, ByVal NAtrs As Integer, ByVal Atrs() As String, ByVal CalcType As String)
        ' Single quotes are removed from the title before it is stored.
        EleTit = EleTit.Replace("'", "")
        Dim Values(NAtrs + 1) As String
        Sql = "Insert into " & GSubs.AddBraket(DimTit)
        Sql = Sql & " Values (" & J.ToString & ", ?, "
        Values(0) = EleTit

        For I As Integer = 1 To NAtrs
            Sql = Sql & "?, "
            Values(I) = Atrs(I)
        Next
        Sql = Sql & "?) "
        Values(NAtrs + 1) = CalcType

        'Do the Insert
        ExecNonQueryWithValues(Sql, Values)


    End Sub
    ''' <summary>
    ''' OLE DB parameters bind by position, so Values must follow the order of the ? marks. A
    ''' Nothing entry is sent as an empty string. Errors are shown, then rethrown.
    ''' </summary>
    Private Function ExecNonQueryWithValues(ByVal strSql As String, ByVal Values() As String) As Integer
        Dim Num As Integer
        Try
            Using Cmd As New OleDbCommand(strSql, DB.Cnn)
                For Each V As String In Values
                    Cmd.Parameters.AddWithValue("?", If(V, String.Empty))
                Next
                Num = Cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            MessageBox.Show("Error in sql command: " & ex.Message, "Sql Error.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        End Try
        Return Num
    End Function
    '----------------------------------------------------------------------------------
    ' Set Dimension Attribute, given ID
    '----------------------------------------------------------------------------------
    Public Sub InsertAttribute(ByVal IRec As Integer, ByVal Attribute As String, ByVal AtrValue As String)
        ' Single quotes are removed before the value is stored, even though it is sent as a
        ' parameter.
        AtrValue = AtrValue.Replace("'", "")
        ' The element's row already exists, so its attribute is set in place.
        ExecNonQueryWithValues("Update " & GSubs.AddBraket(DimTit) & " Set " & GSubs.AddBraket(Attribute) & "=? where " & GSubs.AddBraket(DimTit & "_ID") & "=" & IRec.ToString, {AtrValue})
    End Sub
    '-------------------------------------------------
    ' Update
    '-------------------------------------------------
    Public Sub Update(ByVal ID As Integer, ByVal EleTit As String)
        ' The title is spliced into a quoted literal below, so quotes are removed first to keep
        ' the literal closed.
        EleTit = EleTit.Replace("'", "")

        DB.GenNonQuerySql _
            ("Update " & GSubs.AddBraket(DimTit) & " Set " & GSubs.AddBraket(DimTit) & "='" & EleTit & _
                "' where [" & DimTit & "_ID]=" & ID.ToString)
    End Sub
    '------------------------------------------------------------------
    ' Delete an Element
    '------------------------------------------------------------------
    Public Sub Delete(ByVal ID As Integer)
        DB.GenNonQuerySql("Delete From " & GSubs.AddBraket(DimTit) & " where " & GSubs.AddBraket(DimTit & "_ID") & "=" & ID.ToString)
    End Sub
    Public Sub UpdateDimTitle(ByVal OldDimTit As String, ByVal NewDimTit As String)

    End Sub
End Class

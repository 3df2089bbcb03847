Option Strict Off
Option Explicit On
Public Module GlbSubs
#Region "Code Table"
    'Data used in Code Table
    Public Msg As String 'Msgbox Message
    Public Row As DataRow
    Public Col As DataColumn

    Public Pref As PrefClass 'Default Preferences for ETC
    Public Sub Form_Center(ByRef F As System.Windows.Forms.Form)
        ' Integer pixels; a screen 1920 wide and a form 486 wide give Left = 717.
        F.Left = (Windows.Forms.Screen.PrimaryScreen.Bounds.Width - F.Width) / 2
        F.Top = (Windows.Forms.Screen.PrimaryScreen.Bounds.Height - F.Height) / 2
    End Sub

    Public Function RB(ByRef ETfld As String) As String
        'removes [] from around a table or field name
        On Error Resume Next
        'Editors don't like the [ ] being around our Db Col Names.
        If ETfld.Substring(0, 1) = "[" Then
            ' Only the leading bracket is tested and the last character is always dropped, so
            ' "[abc]" gives "abc" and "[abc" gives "ab".
            RB = ETfld.Substring(1, Len(ETfld) - 2)
        Else
            RB = ETfld
        End If
    End Function

    Public Function AB(ByRef ETfld As String) As String
        'adds [] to table or field name if they do not exist
        If ETfld.Substring(0, 1) <> "[" Then AB = "[" + ETfld + "]" Else AB = ETfld
    End Function

    Function OpenTable(ByVal Sql As String, ByRef DataTbl As DataTable, ByVal cnn As System.Data.OleDb.OleDbConnection) As Boolean
        'Purpose read Excel Table into DataSet
        'exit:   DataSet filled with Spread into DataTable sTblName
        '        flag set if dataset loaded succesful

        Dim DataSet1 As DataSet
        Dim DataAdapter1 As System.Data.OleDb.OleDbDataAdapter
        Dim Row1 As DataRow

        ' Returns False, leaving DataTbl unchanged, for blank SQL, a rejected semicolon or a
        ' failed fill.
        OpenTable = False 'set flag to indicate dataload status
        If Sql.Length = 0 Then
            MessageBox.Show("No Sql Statement entered to build Element Table.", "No Sql Statement", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function
        End If
        DataAdapter1 = New System.Data.OleDb.OleDbDataAdapter(Sql, cnn)
        If Sql.IndexOf(";") > 0 Then
            MessageBox.Show("No ';'s allowed in select statement.", "No Semicolons allowed.", MessageBoxButtons.OK)
            Exit Function
        End If
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        DataSet1 = New DataSet("DSet1")
        Try
            DataAdapter1.Fill(DataSet1, "Tabls")
            DataTbl = DataSet1.Tables("Tabls")
            OpenTable = True
        Catch ex As Exception
            ' Cursor is reset before the message box so the wait cursor is not shown over it.
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            MessageBox.Show(ex.Message)
        End Try
        DataAdapter1.Dispose()
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Function

    Public Function GetTabv(ByRef v As Object, ByRef ISrcNum As String, ByRef IDstNum As Integer) As String
        GetTabv = ""
        ' A database null comes back as the text "null".
        If IsDBNull(v) Then GetTabv = "null" Else GetTabv = v.ToString
    End Function

#End Region


End Module

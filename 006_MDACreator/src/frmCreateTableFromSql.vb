' Dialog in which the user writes a Select statement, tests it and accepts it. The caller must set
' MDABuilder before showing the form, because testing loads the query into MDABuilder.DataTbl
' through MDABuilder.ds.cnn. A successful test enables OK, which stores the date truncation choice
' on MDABuilder; the tested text stays in Sql for the caller. The table menu fills the text box
' from a second dialog.
Imports VB = Microsoft.VisualBasic
Public Class frmCreateTableFromSql
  Public MDABuilder As clsMDABuilder
  Dim bLoaded As Boolean = False
  Public Sql As String 'returned sql
  Dim IEdit As Integer

  Private Sub CreateRSEletab2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    ResizeForm()
  End Sub
  Private Sub CreateRSEletab2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' The placeholder is written only when the box is empty, so text the caller sets before
    ' showing is kept.
    If txtSql.Text.Trim.Length = 0 Then _
        txtSql.Text = "Select * from [table...]"
    bLoaded = True
    ResizeForm()
  End Sub
  Private Sub ResizeForm()
  End Sub
  Dim N As Integer
  Private Sub btnTestSql_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTestSql.Click
    ' Sql is assigned before testing, so it holds the last tried text even when the test fails.
    Sql = LTrim(txtSql.Text)
    If Not OpenTable(Sql, MDABuilder.DataTbl, MDABuilder.ds.cnn) Then
      lblSqlResult.Text = "Result: Problem with the Sql Statement."
      btnOK.Enabled = False
      Exit Sub
    End If
    lblSqlResult.Text = "Result: Datatable returned with " & MDABuilder.DataTbl.Rows.Count.ToString & " rows."
    btnOK.Enabled = True
    Me.AcceptButton = btnOK
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    MDABuilder.bDateTrunc = chkDateTrunc.Checked
    Me.Close()
    Me.DialogResult = Windows.Forms.DialogResult.OK
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    Me.Close()
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
  End Sub

  Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
    MDABuilder.HP.HelpNamespace = MDABuilder.Helpfile
    Help.ShowHelp(Me, MDABuilder.HP.HelpNamespace, HelpNavigator.KeywordIndex, "Query Creation without Element Selector")
  End Sub

  Private Sub btnTableMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTableMenu.Click
    Dim frm As New frmCreateTableFromTable
    frm.MDABuilder = MDABuilder
    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
      Me.txtSql.Text = frm.RSSql
    End If
  End Sub
End Class

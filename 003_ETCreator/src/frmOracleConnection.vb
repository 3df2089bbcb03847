' ETCreator's Oracle connection form (MDACreator's keeps its settings in globals): the data source,
' catalog, user and password are read from and written into dsInfo, as frmSqlConnection does.
Public Class frmOracleConnection
    Public dsInfo As ET.clsDataSourceInfo

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        dsInfo.gDSN = txtDSN.Text
        dsInfo.gCat = txtCatalog.Text
        dsInfo.gUsn = txtUsername.Text
        dsInfo.gPwd = txtPassword.Text

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Dispose()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Dispose()
    End Sub

    Private Sub DBConnection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no data source yet, the form keeps the values it was designed with.
        If Len(dsInfo.gDSN) = 0 Then Exit Sub
        txtDSN.Text = dsInfo.gDSN
        txtCatalog.Text = dsInfo.gCat
        txtUsername.Text = dsInfo.gUsn
        txtPassword.Text = dsInfo.gPwd
    End Sub

End Class

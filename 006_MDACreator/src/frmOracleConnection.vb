''' <summary>
''' Dialog that edits the shared gDSN, gCat, gUsn and gPwd values: Load fills the text boxes from
''' them, OK copies the boxes back, and either button sets DialogResult and then disposes the form.
''' </summary>
Public Class frmOracleConnection

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        gDSN = txtDSN.Text
        gCat = txtCatalog.Text
        gUsn = txtUsername.Text
        gPwd = txtPassword.Text

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Dispose()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Dispose()
    End Sub

    Private Sub DBConnection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An empty gDSN counts as unset, so all four values get built-in defaults before they are
        ' shown.
        If Len(gDSN) = 0 Then
            gDSN = "ptmn" : gCat = "" : gUsn = "prod" : gPwd = "<password>"
        End If
        txtDSN.Text = gDSN
        txtCatalog.Text = gCat
        txtUsername.Text = gUsn
        txtPassword.Text = gPwd

    End Sub


End Class

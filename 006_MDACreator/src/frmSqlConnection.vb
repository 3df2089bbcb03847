''' <summary>
''' Edits SQL Server connection settings held in the shared globals gDSN, gCat, gUsn, gPwd and
''' gSqlServerAuthType. Load fills the fields from them, OK writes them back and Cancel leaves them
''' unchanged; both buttons set DialogResult before disposing the form.
''' </summary>
Public Class frmSqlConnection

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        gDSN = txtDSN.Text
        gCat = txtCatalog.Text
        gUsn = txtUsername.Text
        gPwd = txtPassword.Text
        ' Any state other than the Sql Server button checked is stored as Windows authentication.
        If rbSqlServerAuth.Checked = True Then
            gSqlServerAuthType = "Sql Server"
        Else
            gSqlServerAuthType = "Windows"
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Dispose()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Dispose()
    End Sub

    Private Sub DBConnection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Len returns 0 for Nothing as well as an empty string, so an unset DSN also gets these
        ' defaults.
        If Len(gDSN) = 0 Then
            gDSN = "Server"
            gCat = "Northwind"
            gUsn = "sa"
            gPwd = ""
        End If

        txtDSN.Text = gDSN
        txtCatalog.Text = gCat
        txtUsername.Text = gUsn
        txtPassword.Text = gPwd
        ' Any other stored value leaves rbSqlServerAuth as it was.
        If gSqlServerAuthType = "Sql Server" Then
            rbSqlServerAuth.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' The credentials group is usable only while Sql Server authentication is selected.
    ''' </summary>
    Private Sub rbSqlServerAuth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSqlServerAuth.CheckedChanged
        If rbSqlServerAuth.Checked = True Then
            gbSqlServerAuth.Enabled = True
        Else
            gbSqlServerAuth.Enabled = False
        End If
    End Sub
End Class

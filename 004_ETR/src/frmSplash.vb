''' <summary>
''' The welcome form that Mainfrm shows modally at startup while bShowWelcome is set.
''' </summary>
Public Class frmSplash

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = "Version " & Application.ProductVersion
        If bLimitedVersion = True Then lblVersion.Text &= " (Limited Version)"
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class

''' <summary>
''' The About box that Mainfrm's Help menu shows modally: the welcome form's content under its own title.
''' </summary>
Public Class frmAbout
    Inherits frmSplash

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About ETR"
        Me.StartPosition = FormStartPosition.CenterParent
    End Sub

End Class

''' <summary>
''' A click on Cancel sets the public INTERUPT flag to True, and nothing here ever resets it.
''' </summary>
Public Class frmShwStat
    Public INTERUPT As Boolean
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        INTERUPT = True
    End Sub

End Class

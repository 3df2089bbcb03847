''' <summary>
''' Drives the modal forms and message boxes that a job opens while the test's thread waits in ShowDialog:
''' every 150 ms each newly shown modal form is recorded in Shown and handed to the test's handler (through
''' BeginInvoke, so the handler may click buttons that open further dialogs). The default handler closes it.
''' </summary>
Public Class ModalDriver
    Implements IDisposable

    Private WithEvents tmrPoll As New Timer With {.Interval = 150}
    Private ReadOnly Handler As Action(Of Form)
    Private ReadOnly Seen As New HashSet(Of Form)
    Public ReadOnly Shown As New List(Of String)

    Public Sub New(Optional ByVal FormHandler As Action(Of Form) = Nothing)
        Handler = If(FormHandler, Sub(f) f.Close())
        tmrPoll.Start()
    End Sub

    Private Sub tmrPoll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrPoll.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.Visible AndAlso Seen.Add(f) Then
                Shown.Add(f.GetType().Name)
                Dim fCur As Form = f
                f.BeginInvoke(New MethodInvoker(Sub() Handler(fCur)))
            End If
        Next
    End Sub

    ''' <summary>Clicks a button (or any control) found by name anywhere on the form.</summary>
    Public Shared Sub Click(ByVal f As Form, ByVal strName As String)
        CType(f.Controls.Find(strName, True)(0), Button).PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrPoll.Stop()
    End Sub

End Class

Imports ETR

''' <summary>The start, from the trial record to the Add dialogs.</summary>
Public Class StartTests

    <Fact>
    Public Sub FirstRunShowsWelcomeThenPreferencesThenTheAddDialog()
        ' The first call makes sure the Runs value exists; the second call must raise it by
        ' exactly one.
        Module1.CheckTrialVersion()
        Dim Runs As Integer = CInt(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\\Fabrikam Software\\ETR").GetValue("Runs"))
        Module1.CheckTrialVersion()
        Assert.Equal(Runs + 1, CInt(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\\Fabrikam Software\\ETR").GetValue("Runs")))

        ' A fresh temp name, so no existing preferences file is read during the start.
        Pref.PreferencesFile = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".txt")
        Dim strVersion As String = ""
        ' Each modal dialog is closed so the start can go on; for the splash, its version label is
        ' kept before closing.
        Using driver As New ModalDriver(Sub(f)
                                            If TypeOf f Is frmSplash Then strVersion = CType(f, frmSplash).lblVersion.Text
                                            f.Close()
                                        End Sub)
            Dim frm As New Mainfrm
            frmMain = frm
            frm.Show()
            frm.Close()
            ' Only the first three dialogs are checked, in the order they opened; any later ones
            ' are not.
            Assert.Equal({"frmSplash", "frmPreferences", "frmDBSelector"}, driver.Shown.Take(3).ToArray())
        End Using
        Assert.Equal("Version 1.0.0 (Limited Version)", strVersion)
    End Sub

End Class

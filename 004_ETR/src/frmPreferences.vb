' Backs a preferences dialog for folder locations and SQL Server names, kept in the shared Pref
' object. The constructor fills the text boxes from Pref. The browse buttons then put a chosen
' folder into the matching box. OK checks or creates the four data folders before it copies
' anything back, writes Pref, and pushes the values to each open ETab's MDABuilder and to DBI.
' Cancel closes without touching Pref, so edits made in the boxes are lost.
Imports GenSubs

Public Class frmPreferences

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.txtDefSF.Text = Pref.DefSFDir
        Me.txtDefDb.Text = Pref.DefDBDir
        Me.txtDefEx.Text = Pref.DefExDir
        Me.txtDefMDA.Text = Pref.DefMDADir
        Me.txtMDAccess.Text = Pref.MDAccessDir
        Me.txtSqlServerServer.Text = Pref.DefSqlServerServer
        Me.txtSqlServerDatabase.Text = Pref.DefSqlServerDatabase
        Me.txtSqlServerMDADatabase.Text = Pref.DefSqlServerMDADatabase

    End Sub

    ''' <summary>
    ''' The folder checks come first and each one can exit early, so a refused or failed folder
    ''' leaves Pref, the saved file and the open tabs unchanged and keeps the dialog open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim ETab As ET.clsETEleTab

        ' With no preferences file yet, all four folders go through CreateFolders without the
        ' per-folder prompt; otherwise each changed box is checked on its own.
        If Pref.bPreferencesFileExists = False Then

            If CreateFolders() = False Then Exit Sub

            MessageBox.Show("Folders have been created or already exist.", "Folders Created")

        Else

            If ChkDirectoryExists("Default ETR (.etd) Savefile Folder", Pref.DefSFDir, Me.txtDefSF.Text) = False Then Exit Sub
            If ChkDirectoryExists("Default Database Folder", Pref.DefDBDir, Me.txtDefDb.Text) = False Then Exit Sub
            If ChkDirectoryExists("Default Export Excel File Folder", Pref.DefExDir, Me.txtDefEx.Text) = False Then Exit Sub
            If ChkDirectoryExists("Default MDA Database Folder", Pref.DefMDADir, Me.txtDefMDA.Text) = False Then Exit Sub

        End If

        ' The MDAccess folder and the three SQL Server names are copied without any check.
        Pref.DefSFDir = Me.txtDefSF.Text
        Pref.DefDBDir = Me.txtDefDb.Text
        Pref.DefExDir = Me.txtDefEx.Text
        Pref.DefMDADir = Me.txtDefMDA.Text
        Pref.MDAccessDir = Me.txtMDAccess.Text

        Pref.DefSqlServerServer = Me.txtSqlServerServer.Text
        Pref.DefSqlServerDatabase = Me.txtSqlServerDatabase.Text
        Pref.DefSqlServerMDADatabase = Me.txtSqlServerMDADatabase.Text

        ' Write runs only after all eight values are in Pref, so the file gets the full new set.
        Pref.Write()
        ' Each tab's builder keeps its own preference copy, so open tabs would keep the old
        ' folders and names without this loop. The MDA folder lands in DefMDA_DB_Dir and the MDA
        ' database name in DefMDADB.
        For Each ETab In ETabs
            ETab.MDABuilder.Pref.DefSFDir = Pref.DefSFDir
            ETab.MDABuilder.Pref.DefExDir = Pref.DefExDir
            ETab.MDABuilder.Pref.DefMDA_DB_Dir = Pref.DefMDADir
            ETab.MDABuilder.Pref.MDAccessDir = Pref.MDAccessDir
            ETab.MDABuilder.Pref.DefSqlServerServer = Pref.DefSqlServerServer
            ETab.MDABuilder.Pref.DefSqlServerDatabase = Pref.DefSqlServerDatabase
            ETab.MDABuilder.Pref.DefMDADB = Pref.DefSqlServerMDADatabase
        Next ETab

        'put this data back into the
        'Sql Server Input Database preference info
        'in case the user changes them in the
        'Preferences dialog without reloading data
        DBI.strDatabase = Pref.DefSqlServerMDADatabase
        DBI.strServer = Pref.DefSqlServerServer
        DBI.strDbFile = Pref.DefSqlServerMDADatabase

        Me.Close()
    End Sub

    Private Sub Preferences_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    ''' <summary>
    ''' Builds the four default data folders under the root of the drive the program runs from. For
    ''' example, a startup path of D:\Apps\ETR gives the root D:\ and the save folder
    ''' D:\MDAccess\EtdSaveFiles.
    ''' </summary>
    Public Sub SetDefaultFolderNames()

        Dim strStartDir As String

        strStartDir = System.IO.Path.GetPathRoot(Application.StartupPath)

        txtDefSF.Text = strStartDir & "MDAccess\EtdSaveFiles"
        txtDefDb.Text = strStartDir & "MDAccess\ExternalDataSourceFiles"
        txtDefEx.Text = strStartDir & "MDAccess\ExportedExcelFiles"
        txtDefMDA.Text = strStartDir & "MDAccess\MDADatabases"

    End Sub

    ''' <summary>
    ''' Stops at the first folder whose CreateFolder call returns False, so later folders are not
    ''' attempted and OK exits without saving.
    ''' </summary>
    Public Function CreateFolders() As Boolean
        'create the default folders

        If Pref.CreateFolder(Pref.DefSFDir, Me.txtDefSF.Text) = False Then Return False
        If Pref.CreateFolder(Pref.DefDBDir, Me.txtDefDb.Text) = False Then Return False
        If Pref.CreateFolder(Pref.DefExDir, Me.txtDefEx.Text) = False Then Return False
        If Pref.CreateFolder(Pref.DefMDADir, Me.txtDefMDA.Text) = False Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Returns True when the setting may be accepted and False when OK must stop.
    ''' </summary>
    Private Function ChkDirectoryExists(ByVal Desc As String, ByVal strPrefDir As String, ByVal strSetting As String) As Boolean

        Dim DirInfo As System.IO.DirectoryInfo
        Dim ex As Exception

        ' A blank or all-space entry is accepted without a prompt, so a folder preference can be
        ' cleared.
        If strSetting.Trim.Length = 0 Then
            strPrefDir = strSetting
            Return True
        End If

        If (System.IO.Directory.Exists(strSetting)) Then
            strPrefDir = strSetting
            Return True
        Else    'maybe we need to create it	

            ' When the user answers No, the method returns False and the dialog stays open for the
            ' entry to be corrected.
            If MessageBox.Show("Folder: '" & Desc & "': " & _
                vbCrLf & vbCrLf & "'" & strSetting & "'" & vbCrLf & vbCrLf & " does not exist." & _
                vbCrLf & vbCrLf & "Did you want to create it?", "Folder does not exist.  Create it?", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                'create requested folder

                Try
                    ' CreateDirectory also creates any missing parent folders. On failure the
                    ' exception text is shown and False is returned.
                    DirInfo = System.IO.Directory.CreateDirectory(strSetting)
                    MessageBox.Show("Folder: " & DirInfo.FullName & " was created.", Desc & " Created.")
                    strPrefDir = DirInfo.FullName
                    Return True
                Catch ex
                    MessageBox.Show("Folder: " & strSetting & " could not be created." & vbCrLf & vbCrLf & ex.Message)
                    Return False
                End Try


            Else
                Return False
            End If

        End If

    End Function
    Private Sub btnDefSavefileDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefSavefileDir.Click
        ' The folder picker is seeded with the saved preference, not the current text box value.
        ' The box changes only when tmp is non-empty after the call, so an empty result leaves the
        ' entry as it was.
        tmp = Pref.DefSFDir

        GSubs.GetFolderName(tmp, True, "Default Savefile Folder.")
        If Len(tmp) > 0 Then Me.txtDefSF.Text = tmp
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnDefDBFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefDBFolder.Click
        tmp = Pref.DefDBDir
        GSubs.GetFolderName(tmp, True, "Default Database Folder.")
        If Len(tmp) > 0 Then Me.txtDefDb.Text = tmp
    End Sub

    Private Sub btnDefExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefExcel.Click
        tmp = Pref.DefExDir
        GSubs.GetFolderName(tmp, True, "Default Excel File Folder.")
        If Len(tmp) > 0 Then Me.txtDefEx.Text = tmp
    End Sub

    Private Sub btnDefPOD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefPOD.Click
        tmp = Pref.DefMDADir
        GSubs.GetFolderName(tmp, True, "Default MDA Folder.")
        If Len(tmp) > 0 Then Me.txtDefMDA.Text = tmp
    End Sub

    Private Sub btnMDAccess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMDAccess.Click
        tmp = Pref.MDAccessDir

        GSubs.GetFolderName(tmp, True, "MDAccess Program Folder.")

        If Len(tmp) > 0 Then Me.txtMDAccess.Text = tmp
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' The help namespace is reset to Helpfile before the Preferences keyword is looked up in
        ' its index.
        frmMain.HP.HelpNamespace = Helpfile
        Help.ShowHelp(Me, frmMain.HP.HelpNamespace, HelpNavigator.KeywordIndex, "Preferences")
    End Sub

End Class

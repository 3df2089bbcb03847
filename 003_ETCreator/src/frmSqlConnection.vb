' Edits SQL Server connection settings held in a clsDBAccessInfo. The caller supplies dsInfo
' through Init before showing the form. Load copies its values into the controls and lists the
' server's databases, and OK writes the controls back into dsInfo. Listing uses a separate object,
' dsDBI, which GetAuth fills from the controls, so trying another server leaves dsInfo unchanged
' until OK. DialogResult tells the caller whether to keep the edits.
Imports MDGenSubs

Public Class frmSqlConnection
    ''' <summary>
    ''' These are the settings being edited. Load reads them, so this field must be set before the
    ''' form loads.
    ''' </summary>
    Public dsInfo As clsDBAccessInfo
    ''' <summary>
    ''' These scratch settings are used only to ask the server for its list of databases.
    ''' </summary>
    Public dsDBI As New clsDBAccessInfo


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        dsInfo.strServer = txtDSN.Text
        dsInfo.strDatabase = cmbSSDatabase.Text
        dsInfo.strUsername = txtUsername.Text
        dsInfo.strPassword = txtPassword.Text
        If rbSqlServerAuth.Checked Then
            dsInfo.IAuthType = IAUTHTYPES.clSqlServer
        Else : dsInfo.IAuthType = IAUTHTYPES.clsWindows
        End If

        ' OK tells the caller to use the values just written to dsInfo.
        DialogResult = Windows.Forms.DialogResult.OK
        Dispose()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        DialogResult = Windows.Forms.DialogResult.Cancel
        Dispose()

    End Sub

    Private Sub DBConnection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        txtDSN.Text = dsInfo.strServer
        If dsInfo.IAuthType = IAUTHTYPES.clSqlServer Then
            rbSqlServerAuth.Checked = True
        Else : rbWindowsAuth.Checked = True
        End If
        txtUsername.Text = dsInfo.strUsername
        txtPassword.Text = dsInfo.strPassword

        LoadSSDatabases(True)
        ' The defaults fill dsInfo only when no server is stored. The text boxes were filled
        ' earlier, so only the database name reaches the screen.
        If Len(dsInfo.strServer) = 0 Then
            dsInfo.strServer = "Server"
            dsInfo.strDatabase = "Northwind"
            dsInfo.strUsername = "sa"
            dsInfo.strPassword = ""
        End If
        cmbSSDatabase.Text = dsInfo.strDatabase

    End Sub

    Private Sub rbSqlServerAuth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSqlServerAuth.CheckedChanged

        ' Username and password can be edited only with SQL Server authentication.
        If rbSqlServerAuth.Checked Then gbSqlServerAuth.Enabled = True Else gbSqlServerAuth.Enabled = False

    End Sub

    Public Sub Init(ByVal dsInfoI As clsDBAccessInfo)

        dsInfo = dsInfoI

    End Sub

    Private Sub btnLoadDatabases_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadDatabases.Click

        LoadSSDatabases(True)

    End Sub

    Private Sub LoadSSDatabases(ByVal bNotify As Boolean)

        Dim strDBName As String
        Dim dtblSource As DataTable = Nothing

        Cursor.Current = Cursors.WaitCursor
        ' GetAuth refreshes dsDBI from the controls, so the query uses what the user has typed
        ' rather than the stored settings.
        GetAuth()
        Dim db As New MDA.clsDatabase(dsDBI)
        If db.GetSSDatabasesTable(dtblSource) Then
            cmbSSDatabase.Items.Clear()
            For Each row As DataRow In dtblSource.Rows
                strDBName = row("name").ToString
                cmbSSDatabase.Items.Add(strDBName)
                ' The match ignores case. A stored "northwind" in the list "master", "Northwind"
                ' selects index 1.
                If strDBName.ToLower = dsDBI.strDatabase.ToLower Then cmbSSDatabase.SelectedIndex = cmbSSDatabase.Items.Count - 1
            Next
            ' With no match, the first database is chosen. An empty list leaves nothing selected.
            If cmbSSDatabase.Items.Count > 0 And cmbSSDatabase.SelectedIndex = -1 Then cmbSSDatabase.SelectedIndex = 0
            cmbSSDatabase.Enabled = True
        Else
            Cursor.Current = Cursors.Default
            ' On failure, the earlier list and its enabled state stay as they were. bNotify
            ' decides whether the user is told.
            If bNotify Then MessageBox.Show("Unable to access the Server with current Name and Authentication.", _
                "Unable to Load Sql Server List of Databases")
        End If
        Cursor.Current = Cursors.Default

    End Sub

    Public Sub GetAuth()

        dsDBI.IsMDA = False
        dsDBI.strDatabase = cmbSSDatabase.Text
        dsDBI.strServer = txtDSN.Text
        dsDBI.strUsername = txtUsername.Text
        dsDBI.strPassword = txtPassword.Text
        If rbSqlServerAuth.Checked Then
            dsDBI.IAuthType = IAUTHTYPES.clSqlServer
        Else : dsDBI.IAuthType = IAUTHTYPES.clsWindows
        End If

    End Sub
End Class

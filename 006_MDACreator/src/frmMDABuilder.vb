' Lets the user pick which columns of a data table become dimensions and which become measures,
' and whether the multi-dimensional output goes to an Access file or a SQL Server database. The
' constructor reads column titles, earlier selections and preferences from the shared
' clsMDABuilder object into the controls. SetSelectedFields later checks the controls and writes
' the choices back into that same object. The event handlers keep dependent controls consistent
' while the user edits. OK closes the form only when SetSelectedFields accepts the input, so the
' caller sees OK only after MDABuilder has been fully updated.
Imports GenSubs
Imports GenSubs.GSubs
Imports MDA
Imports MDA.MDA
Imports MDA.Db

Public Class frmMDABuilder
    'This form sets the available and selected Dimensions that are used to create MDA files
    Public DBI As New clsDBAccessInfo
    ''' <summary>
    ''' Shared builder state: the constructor reads it, SetSelectedFields writes the user's choices
    ''' back, and several handlers update it immediately.
    ''' </summary>
    Public MDABuilder As clsMDABuilder
    Public bPossibleAttr() As Boolean, IAvailAttrFld() As Integer
    Public NAvailAttrFld As Integer

    Public Sub New(ByRef MDABuilderI As clsMDABuilder)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim i As Integer, f As Integer, bMeasurematch, bMeasurePossibleMatch As Boolean
        Dim IDimFldPosInTab As Integer, ISel As Integer, s As String, j As Integer
        Dim MeasTitlePos As Integer, bSOrtALreadyDone As Boolean = False, FldTitDimTitMatch As Integer
        ' AtFldTit must be filled before chkUseSortFields.Checked is set below, because its
        ' CheckedChanged handler rebuilds the dimension list from AtFldTit.
        MDABuilder = MDABuilderI
        txtMDAFile.Text = MDABuilder.MDADb
        'Convert field names to alphabetic types:

        ReDim MDABuilder.AtFldTit(MDABuilder.NDTFlds), MDABuilder.AtFldTyp(MDABuilder.NDTFlds)

        For i = 1 To MDABuilder.NDTFlds
            ' Field number i maps to zero-based column i - 1.
            MDABuilder.AtFldTit(i) = MDABuilder.DataTbl.Columns(i - 1).ColumnName
            ' The column is read by position to get its data type.
            s = MDABuilder.DataTbl.Columns(i - 1).DataType.Name
            MDABuilder.AtFldTyp(i) = clsMDABuilder.ISetFldTyp(s)
        Next i
        'Only show available attributes if they exist and if they already exist:

        chkUseSortFields.Visible = MDABuilder.NAtrSrt > 1
        chkUseSortFields.Checked = MDABuilder.bUseETSortAtrs
        SetupDimFieldsListBox()
        'Set the measure items:
        For i = 1 To MDABuilder.NDTFlds
            bMeasurematch = False
            For j = 1 To MDABuilder.NMeasSel
                If i = MDABuilder.MeasSel(j) Then
                    bMeasurematch = True
                End If
            Next j
            clbMeasures.Items.Add(MDABuilder.AtFldTit(i), bMeasurematch)
        Next i
        ' The default Access path is the preferred directory plus the preferred file name, with a
        ' backslash added between them when needed; an existing MDADb replaces this default.
        txtMDAFile.Text = MDABuilder.Pref.DefMDA_DB_Dir
        If Not txtMDAFile.Text.EndsWith("\") Then txtMDAFile.Text &= "\"
        txtMDAFile.Text &= MDABuilderI.Pref.DefMDADB
        If MDABuilder.MDADb.Length > 0 Then
            txtMDAFile.Text = MDABuilder.MDADb
            btnOK.Enabled = True
        End If
        If MDABuilder.IDimensionalAttributesOption = 1 Then
            rbAllAttributes.Checked = True
        ElseIf MDABuilder.IDimensionalAttributesOption = 2 Then
            rbPromptAttributes.Checked = True
        ElseIf MDABuilder.IDimensionalAttributesOption = 3 Then
            rbForceAttributes.Checked = True
        Else
            rbNoAttributes.Checked = True
        End If
        ' The checkbox has the inverse meaning of bAddMeasureDim.
        chkNoMeasureDim.Checked = Not MDABuilder.bAddMeasureDim
        txtSServer.Text = MDABuilder.Pref.DefSqlServerServer
        ' The SQL Server database name defaults to the same preference as the Access file name.
        cmbSSDatabase.Text = MDABuilder.Pref.DefMDADB
        ' Tab 0 is the Access page; every other output type selects tab 1.
        If MDABuilder.MDAOutDatabaseType = clsMDABuilder.EOutDatabaseTypes.eAccess Then
            tabDatabase.SelectedIndex = 0
        Else
            tabDatabase.SelectedIndex = 1
        End If
        If MDABuilder.MDASSAuthenticationType = clsMDABuilder.ESSAuthenticationType.eWindowsAuthentication Then
            rbWindowsAuth.Checked = True
        Else
            rbSqlServerAuth.Checked = True
        End If

    End Sub

    Private Sub frmMDABuild_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        'Opens the Select MDA Database to Build In.....
        Call GSubs.GetFileName(MDABuilder.Pref.DefMDA_DB_Dir, MDABuilder.MDADb, "Enter Multi-Dimensional Access Database Name.", "MDA Database (*.mdb)|*.mdb|All Files (*.*)|*.*")
        ' An empty MDADb means no file was chosen, so the text box keeps its current value.
        If Len(MDABuilder.MDADb) = 0 Then Exit Sub
        Call AddExt(MDABuilder.MDADb, ".mdb", 1)
        txtMDAFile.Text = MDABuilder.MDADb

    End Sub
   
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' On failure the form stays open, so the user can correct the input that caused the
        ' message.
        If SetSelectedFields() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the dimension checklist from scratch, with one item per field in field order.
    ''' Checks come either from the sort attributes or from the earlier IDimFld selection.
    ''' </summary>
    Public Sub SetupDimFieldsListBox()
        Dim IFld As Integer, j As Integer, bDimsMatch As Boolean
        'Set the dimension Items:
        clbDims.Items.Clear()
        '-----------------------
        If chkUseSortFields.Checked Then
            For IFld = 1 To MDABuilder.NDTFlds
                bDimsMatch = False
                ' Sort attributes are mapped to field positions through IAtrPosinTab; the last
                ' sort attribute is excluded, matching SetSelectedFields.
                For j = 1 To MDABuilder.NAtrSrt - 1
                    If IFld = MDABuilder.IAtrPosinTab(MDABuilder.IAtrSrt(j)) Then
                        bDimsMatch = True
                    End If
                Next j
                clbDims.Items.Add(MDABuilder.AtFldTit(IFld), bDimsMatch)
            Next IFld
        Else
            For IFld = 1 To MDABuilder.NDTFlds
                bDimsMatch = False
                For j = 1 To MDABuilder.NDimFld
                    If IFld = MDABuilder.IDimFld(j) Then
                        bDimsMatch = True
                    End If
                Next j
                clbDims.Items.Add(MDABuilder.AtFldTit(IFld), bDimsMatch)
            Next IFld
        End If
    End Sub

    ''' <summary>
    ''' Checks the controls and copies them into MDABuilder, returning True only when everything is
    ''' acceptable. Each Exit Function returns the default False. Output settings are stored before
    ''' the measures and dimensions are checked, so a False result can still leave MDABuilder partly
    ''' updated.
    ''' </summary>
    Public Function SetSelectedFields() As Boolean
        Dim strTmp As String
        Dim IDimFldPosInTab As Integer, ISel As Integer, s As String
        Dim InewDB As Integer, InewMDADB As Integer, ITotEle As Integer
        Dim bOK As Boolean = True, IFld As Integer, i As Integer
        MDABuilder.MDASServer = txtSServer.Text
        ' The tab index is stored as the output type, so the tab order must match the type values
        ' used in the constructor.
        MDABuilder.MDAOutDatabaseType = tabDatabase.SelectedIndex
        If rbSqlServerAuth.Checked Then
            MDABuilder.MDASSAuthenticationType = clsMDABuilder.ESSAuthenticationType.eSQLServerAuthentication
        Else
            MDABuilder.MDASSAuthenticationType = clsMDABuilder.ESSAuthenticationType.eWindowsAuthentication
        End If
        If MDABuilder.MDAOutDatabaseType = clsMDABuilder.EOutDatabaseTypes.eAccess Then
            ' A text that ends with a backslash names only a directory, for example when the
            ' preferred file name was empty.
            If txtMDAFile.Text.Length = 0 Or txtMDAFile.Text.EndsWith("\") Then
                MessageBox.Show("MDA Database Name is not entered.", "No Database Name.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            MDABuilder.MDADb = txtMDAFile.Text
            Call AddExt(MDABuilder.MDADb, ".mdb", 1)
            If Exist(MDABuilder.MDADb) Then
                InewDB = MsgBox(MDABuilder.MDADb & " already exists." & vbCrLf & vbCrLf & "Overwrite it?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Overwrite the Access Database file?")
                ' Only Yes goes on to delete the existing file.
                If InewDB = MsgBoxResult.No Or InewDB = MsgBoxResult.Cancel Then
                    Exit Function
                Else
                    Try
                        Kill(MDABuilder.MDADb)
                    Catch ex As System.Exception
                        MsgBox("There was a problem deleting the old database: " & MDABuilder.MDADb & vbCrLf & vbCrLf & ex.Message, vbOKOnly Or MsgBoxStyle.Information, "Database Overwrite Problem.")
                        Return False
                    End Try

                End If
            End If

        Else
            If txtSServer.Text.Length = 0 Then
                MessageBox.Show("MDA Sql Server, Server Name is not entered.", "No Database Server Name.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            If cmbSSDatabase.Text.Length = 0 Then
                MessageBox.Show("MDA Sql Server, Database Name is not entered.", "No Database Name.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            ' A username and password are required only for SQL Server authentication; with
            ' Windows authentication their text is stored without being checked.
            If rbSqlServerAuth.Checked Then
                If txtUsername.Text.Length = 0 Then
                    MessageBox.Show("MDA Sql Server, Database Username is not entered.", "No Database Username.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                End If
                If txtPassword.Text.Length = 0 Then
                    MessageBox.Show("MDA Sql Server, Database Password is not entered.", "No Database Password.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                End If
            End If
            ' In SQL Server mode MDADb holds the database name rather than a file path.
            MDABuilder.MDADb = cmbSSDatabase.Text
            MDABuilder.MDASSUsername = txtUsername.Text
            MDABuilder.MDASSPassword = txtPassword.Text

        End If

        ' MeasSel receives 1-based column numbers in list order. For example, if items 0 and 2 are
        ' checked, NMeasSel = 2, MeasSel(1) = 1 and MeasSel(2) = 3.
        MDABuilder.NMeasSel = 0
        For i = 1 To clbMeasures.Items.Count
            If clbMeasures.GetItemChecked(i - 1) Then
                MDABuilder.NMeasSel += 1
                MDABuilder.MeasSel(MDABuilder.NMeasSel) = i
                MDABuilder.MeasTit(MDABuilder.NMeasSel) = MDABuilder.DataTbl.Columns(i - 1).ColumnName
            End If
        Next i
        If MDABuilder.NMeasSel < 1 Then
            MessageBox.Show("Must select at least one Data Field.  Please Reselect.", "No Data Fields Selected.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        'DIMENSIONS:
        '----------------

        MDABuilder.NDimFld = 0
        MDABuilder.bUseETSortAtrs = chkUseSortFields.Checked
        If chkUseSortFields.Checked = False Then
            For i = 1 To clbDims.Items.Count
                If clbDims.GetItemChecked(i - 1) Then
                    ' The reserved title is compared without regard to case; a checked item with
                    ' that title is skipped with a message, and the loop continues.
                    If clbDims.Items.Item(i - 1).ToString.ToLower = "mda_element_type".ToLower Then
                        MsgBox("MDA_Element_Type is a reserved column, and cannot be used as a dimension name.", MsgBoxStyle.Information, "MDA_Element_Type is a Reserved Title")
                    Else
                        MDABuilder.NDimFld += 1
                        MDABuilder.IDimFld(MDABuilder.NDimFld) = i
                    End If
                End If
            Next i
        Else
            ' In sort-attribute mode the checklist is ignored, and sort attributes 1..NAtrSrt-1
            ' become the dimensions in sort order.
            For i = 1 To MDABuilder.NAtrSrt - 1
                MDABuilder.NDimFld += 1
                MDABuilder.IDimFld(MDABuilder.NDimFld) = MDABuilder.IAtrPosinTab(MDABuilder.IAtrSrt(i))
            Next i
        End If
        MDABuilder.NDim = MDABuilder.NDimFld
        MDABuilder.NOutRecs = 1
        ' This first pass only rejects titles that contain a single quote; the titles are set
        ' again, with substitutions, after the distinct values are loaded.
        For IDimFldPosInTab = 1 To MDABuilder.NDim
            IFld = MDABuilder.IDimFld(IDimFldPosInTab)
            MDABuilder.DimTit(IDimFldPosInTab) = MDABuilder.AtFldTit(IFld)
            If MDABuilder.DimTit(IDimFldPosInTab).Contains("'") Then
                MessageBox.Show("Dimension Titles can not contain a Single Quote (')." & vbCrLf & vbCrLf & MDABuilder.DimTit(IDimFldPosInTab) & " has a Single Quote.", "Invalid Dimension Title: " & MDABuilder.DimTit(IDimFldPosInTab), MessageBoxButtons.OK)
                Return False
            End If
        Next IDimFldPosInTab

        MDABuilder.bAddMeasureDim = Not chkNoMeasureDim.Checked
        'Setup Dimension Titles:
        '-----------------------
        MDABuilder.GetDistinctDimTitles(MDABuilder.DataTbl.DefaultView)
        For IDimFldPosInTab = 1 To MDABuilder.NDim
            ' When a measures dimension is added, the last selected dimension is left out of the
            ' product and of the title processing. For example, with NElmt = 4, 5, 6 and
            ' bAddMeasureDim True, NOutRecs = 4 * 5 = 20; with it False, NOutRecs = 120.
            If IDimFldPosInTab < MDABuilder.NDim Or Not MDABuilder.bAddMeasureDim Then
                IFld = MDABuilder.IDimFld(IDimFldPosInTab)
                MDABuilder.NOutRecs *= MDABuilder.NElmt(IDimFldPosInTab)
                MDABuilder.DimTit(IDimFldPosInTab) = MDABuilder.AtFldTit(IFld)
                'Replace periods with underscores:
                MDABuilder.DimTit(IDimFldPosInTab) = MDABuilder.DimTit(IDimFldPosInTab).Replace(".", "_")
                MDABuilder.DimTit(IDimFldPosInTab) = MDABuilder.DimTit(IDimFldPosInTab).Replace("/", "_")
                MDABuilder.DimTit(IDimFldPosInTab) = MDABuilder.DimTit(IDimFldPosInTab).Replace("\", "_")
                For ITotEle = 1 To MDABuilder.NElmt(IDimFldPosInTab)
                    s = MDABuilder.EleTit(ITotEle, IDimFldPosInTab)
                    InewMDADB = Microsoft.VisualBasic.Len(s)
                    ' MaxTitLen is never reset here, so it keeps the largest element title length
                    ' seen, including values from earlier runs.
                    If InewMDADB > MDABuilder.MaxTitLen Then MDABuilder.MaxTitLen = InewMDADB
                Next ITotEle
            End If
        Next IDimFldPosInTab

        ' The dimension count is checked only after the titles are loaded; a count outside 2 to 7
        ' still lets the attribute option below be saved before False is returned.
        If MDABuilder.NDim < 2 Then
            MessageBox.Show("MDA database must have at least 2 dimensions.  Dimensions are created for each sort order attribute, plus an additional 'Measures' Dimension." & vbCrLf & vbCrLf & _
                        "Please select the Dimensions.", "Total of 2 or more Dimensions needed.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            bOK = False
        ElseIf MDABuilder.NDim > 7 Then
            MessageBox.Show("MDA database must have 2-7 dimensions.  Dimensions are created for each sort order attribute, plus an possible additional 'Measures' Dimension." & vbCrLf & _
                           "More than 7 Dimensions have been specified.", "Max dimensions exceeded.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            bOK = False
        End If
        ' Option codes: 1 = all attributes, 2 = prompt, 3 = force, 0 = none; the constructor maps
        ' them back to the same radio buttons.
        If rbAllAttributes.Checked = True Then
            MDABuilder.IDimensionalAttributesOption = 1
        ElseIf rbPromptAttributes.Checked = True Then
            MDABuilder.IDimensionalAttributesOption = 2
        ElseIf rbForceAttributes.Checked = True Then
            MDABuilder.IDimensionalAttributesOption = 3
        Else
            MDABuilder.IDimensionalAttributesOption = 0
        End If
        Return bOK
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub txtMDAFile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMDAFile.TextChanged
        ' This only ever enables OK; clearing the text does not disable it.
        If txtMDAFile.Text.Length > 0 Then
            btnOK.Enabled = True
        End If
    End Sub

    Private Sub chkUseSortFields_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseSortFields.CheckedChanged
        If chkUseSortFields.Checked Then
            clbDims.Enabled = False
        Else
            clbDims.Enabled = True
        End If
        ' The list is refilled on each change; in sort mode it is disabled, because
        ' SetSelectedFields then ignores its checks.
        SetupDimFieldsListBox()
    End Sub

    Private Sub clbMeasures_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbMeasures.ItemCheck
        Dim NCount As Integer
        ' ItemCheck fires before the check state changes, so CheckedItems.Count is still the old
        ' count and is adjusted by the new value.
        NCount = clbMeasures.CheckedItems.Count
        If e.NewValue = CheckState.Checked Then NCount += 1 Else NCount -= 1
        ChkMeasuresSelected(NCount)
    End Sub

    ''' <summary>
    ''' The no-measures-dimension option is allowed only with exactly one measure. For example, with
    ''' one measure checked, checking another gives NCount = 2, which clears and disables the
    ''' option.
    ''' </summary>
    Public Sub ChkMeasuresSelected(ByVal NCount As Integer)
        If NCount = 1 Then
            chkNoMeasureDim.Enabled = True
        Else
            chkNoMeasureDim.Checked = False
            chkNoMeasureDim.Enabled = False
        End If
    End Sub


    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        HP.HelpNamespace = MDABuilder.Helpfile
        Help.ShowHelp(Me, HP.HelpNamespace, HelpNavigator.KeywordIndex, "MDA Database Build")
    End Sub


    Private Sub tabDatabase_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabDatabase.SelectedIndexChanged
        ' The output type is updated as soon as the tab changes, not only when OK is pressed.
        MDABuilder.MDAOutDatabaseType = tabDatabase.SelectedIndex
    End Sub

    Private Sub rbSqlServerAuth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSqlServerAuth.CheckedChanged
        If rbSqlServerAuth.Checked Then
            ' The null check covers any firing before the constructor assigns MDABuilder.
            If MDABuilder IsNot Nothing Then MDABuilder.MDASSAuthenticationType = clsMDABuilder.ESSAuthenticationType.eSQLServerAuthentication
            Label9.Enabled = True
            Label8.Enabled = True
            txtUsername.Enabled = True
            txtPassword.Enabled = True
        End If
    End Sub

    Private Sub rbWindowsAuth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbWindowsAuth.CheckedChanged
        If rbWindowsAuth.Checked Then
            If MDABuilder IsNot Nothing Then MDABuilder.MDASSAuthenticationType = clsMDABuilder.ESSAuthenticationType.eWindowsAuthentication
            Label9.Enabled = False
            Label8.Enabled = False
            txtUsername.Enabled = False
            txtPassword.Enabled = False
        End If
    End Sub

    Private Sub cmbSSDatabase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSSDatabase.TextChanged
        ' OK is enabled only when both the server and the database are named; as with the file
        ' box, it is never disabled here.
        If cmbSSDatabase.Text.Length > 0 And txtSServer.Text.Length > 0 Then btnOK.Enabled = True
    End Sub

    Private Sub txtSServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSServer.TextChanged
        If cmbSSDatabase.Text.Length > 0 And txtSServer.Text.Length > 0 Then btnOK.Enabled = True
    End Sub

    Private Sub btnLoadDatabases_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadDatabases.Click
        LoadDatabases()
    End Sub
    ''' <summary>
    ''' Copies the current controls into DBI, then asks the server for its databases and lists the
    ''' "name" column of each row. Afterwards it puts back the database name that was typed before
    ''' the list was refilled.
    ''' </summary>
    Private Sub LoadDatabases()
        Dim Dbase As clsDatabase, dt As DataTable = Nothing, DR As DataRow
        GetAuth()
        Dbase = New clsDatabase(DBI)
        If Dbase.GetSSDatabasesTable(dt) Then
            cmbSSDatabase.Items.Clear()
            For Each DR In dt.Rows
                cmbSSDatabase.Items.Add(DR("name").ToString)
            Next
            cmbSSDatabase.Text = DBI.strDatabase
            cmbSSDatabase.Enabled = True
        Else
            MessageBox.Show("Unable to access the Server with current Name and Authentication.", "Unable to access Server")
        End If
    End Sub
    ''' <summary>
    ''' Builds DBI from the current controls; the username and password are copied whatever the
    ''' authentication type.
    ''' </summary>
    Sub GetAuth()

        DBI.strDatabase = cmbSSDatabase.Text
        DBI.strDbFile = cmbSSDatabase.Text
        DBI.strServer = txtSServer.Text
        DBI.strUsername = txtUsername.Text
        DBI.strPassword = txtPassword.Text
        If rbSqlServerAuth.Checked Then
            DBI.IAuthType = clsMDABuilder.ESSAuthenticationType.eSQLServerAuthentication
        Else
            DBI.IAuthType = clsMDABuilder.ESSAuthenticationType.eWindowsAuthentication
        End If

    End Sub
    ''' <summary>
    ''' Loads the given connection settings into the controls. Both credentials are cleared when the
    ''' password is blank. It then lists the server's databases when a server is named, which
    ''' refills DBI from the controls through GetAuth.
    ''' </summary>
    Sub Sett(ByVal DBI As clsDBAccessInfo)

        DBI.Copy(Me.DBI)
        txtSServer.Text = DBI.strServer
        cmbSSDatabase.Text = DBI.strDatabase
        txtUsername.Text = DBI.strUsername
        txtPassword.Text = DBI.strPassword
        If DBI.IAuthType = clsMDABuilder.ESSAuthenticationType.eWindowsAuthentication Then
            rbWindowsAuth.Checked = True
        Else
            rbSqlServerAuth.Checked = True
        End If
        If DBI.strPassword.Trim.Length = 0 Then

            txtUsername.Text = ""
            txtPassword.Text = ""
        End If

        If DBI.strServer.Trim.Length > 0 Then LoadDatabases()


    End Sub
End Class

' Runs the main window of an element-table manager. It shows a grid listing every table in the
' shared ETabs collection, one row per table, with its description, data-source type, location and
' database name. Menus, toolbar buttons and form buttons mostly hand off to a few routines
' (AddEt/CreateET, EditEt, ShowEt, Delete, DeleteAll). These act on ETabs through the EtCreator
' object and then call SetMainButtons, which rebuilds the grid's backing table and turns controls
' on or off depending on whether any tables exist. ICurRow carries the selected row across each
' rebuild. On load, preferences are read and the add-table flow starts; on closing, a nonempty
' collection is written to a definition file.
Option Explicit On

Imports GenSubs.GSubs, ET.ETSubs, ET.ETGlobals, ET.clsETEleTab, ET.clsEleTabInfo
Imports ET.clsEleTabs, ET_Creator.frmCreateEletabFromSql, ET_Creator.clsEleTabDBInfo
Imports ET_Creator.frmCreateEletabFromTable, System.ComponentModel
Imports ET_Creator

Friend Class Mainfrm
    ''' <summary>
    ''' Ordinary saves pass False to WriteEtdSavefile (Save, toolbar save and the closing save),
    ''' while Save As passes True; what the flag changes is decided inside WriteEtdSavefile.
    ''' </summary>
    Private Const REDEFINE_DEFAULT_FILE As Boolean = False

    Public I, J, NCols, NRows As Integer
    Public ColTits() As String
    Public CVals(,) As String
    Public SelTab As DataTable
    Public frmCE As frmCreateEletabFromSql
    Public frmCERS2 As ET_Creator.frmCreateEletabFromTable
    Private rw As DataRow
    ''' <summary>
    ''' Index of the grid row to reselect after SetMainButtons rebuilds the grid; it starts at -2,
    ''' and any value outside the grid's range is clamped to the last row before use.
    ''' </summary>
    Public ICurRow As Integer = -2

    Private Sub Mainfrm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        dgETs.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

        ' These four columns must match the order of the four values SetMainButtons passes to
        ' tabET.Rows.Add: description, type, location, name.
        tabET.Columns.Add("Element Table Name")
        tabET.Columns.Add("Data Source Type")
        tabET.Columns.Add("Data Source Location")
        tabET.Columns.Add("Data Source Name")

        Call Resiz()

        ' SetMainButtons fills tabET and assigns it to bs.DataSource, so the grid is bound only
        ' after bs already holds the table.
        SetMainButtons()
        dgETs.DataSource = bs   ' bound once bs holds tabET: Mono's grid takes no later change of bs.DataSource

        If bShowWelcome = True Then 'Welcome Form
            Dim f As New frmSplash
            f.ShowDialog()
            f.Dispose()
        End If
        ' When the preferences file is missing, the editor runs first so that Read has preferences
        ' to load.
        Pref.bPreferencesFileExists = System.IO.File.Exists(Pref.PreferencesFile)
        If Pref.bPreferencesFileExists = False Then
            Pref.Edit()
        End If
        Pref.Read()
        ' Opens the add-table flow at once, so a new session starts by defining a table.
        AddEt()
    End Sub


    Private Sub Mainfrm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Call Resiz()
    End Sub


    Private Sub Mainfrm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Saves only when at least one table exists, into a fixed file name appended to the
        ' save-file directory with a backslash.
        If ETabs.Count > 0 Then
            EtCreator.EtDeffile = Pref.DefSFDir & "\Last ETR.etd"
            EtCreator.WriteEtdSavefile(REDEFINE_DEFAULT_FILE)
        End If

    End Sub


    Public Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' When the user selects Exit from the File menu, unload the main form.
        Me.Close()
        ' Close raises the Closing handler, so the last-session save happens before End stops the
        ' program.
        Me.Dispose()
        End

    End Sub


    Public Sub mnuOpenETDef_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OpenToolStripMenuItem.Click
        ' GetFileName fills EtDeffile; only a nonempty name leads to reading the file into ETabs
        ' and rebuilding the grid.
        Call GetFileName(pref.DefSFDir, EtDeffile, _
            "Select Element Table Definition File to Open", _
            "Element Table Defs (*.etd)|*.etd|All Files (*.*)|*.*")
        If Len(EtDeffile) <> 0 Then
            EtCreator.EtDeffile = EtDeffile
            EtCreator.ReadEtdSavefile(ETabs)
            SetMainButtons()
        End If
        ' Runs even when no file was chosen, so tables already loaded are still shown.
        If ETabs.Count < 1 Then Exit Sub
        Call ShowEt()

    End Sub


    Public Sub mnuSaveETDef_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Call EtCreator.WriteEtdSavefile(REDEFINE_DEFAULT_FILE)

    End Sub

    Private Sub mnuSaveAsETDef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Call EtCreator.WriteEtdSavefile(True)

    End Sub
    Private Sub Pref_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiPreferences.Click
        Call Pref.Edit()

    End Sub
    Private Sub mnuShowHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        Call ShowHelp()
    End Sub
    Private Sub mnuETAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiAdd.Click
        Call AddET()

    End Sub
    Private Sub mnuETDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Call Delete()
    End Sub
    Private Sub mnuETDeleteAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteAllToolStripMenuItem.Click
        Call DeleteAll()
    End Sub

    Private Sub mnuETEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiEdit.Click
        Call EditET()
    End Sub
    Private Sub mnuETShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowToolStripMenuItem.Click
        Call ShowET()
    End Sub
    Private Sub mnuETShowAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowAllToolStripMenuItem.Click
        If ETabs.Count <= 0 Then
            Dim msg As String = "No Element Tables are currently defined."
            MessageBox.Show(msg, _
                         "No Element Tables Defined.", _
                         MessageBoxButtons.OK)
            Exit Sub
        End If
        ' Presents the whole collection instead of one table; the guard above makes sure tables
        ' exist before this line.
        If dgETs.CurrentRow.Index > -1 Then
            ETabs.Present(1, 1)
        End If
    End Sub

    Private Sub mnuContactUs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiContactSS.Click
        Dim ContactPage As String
        ContactPage = "http://www.brightfield.example/Contact.aspx"
        Process.Start(ContactPage)
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim AboutForm As New frmAbout
        AboutForm.ShowDialog()
    End Sub

    Private Sub mnuETRPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ETRWebPageToolStripMenuItem.Click
        Dim ETRWebPage As String
        ETRWebPage = "http://www.brightfield.example/ETR.aspx"
        Process.Start(ETRWebPage)
    End Sub
    Private Sub dgETs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgETs.DoubleClick
        Call ShowET()
    End Sub
    Private Sub btnAddET_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddET.Click
        Call AddET()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Dim ans As System.Windows.Forms.DialogResult

        ans = MessageBox.Show("Exit the Element Table Selector?", _
                                    "Exit the Program?", _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question)
        If ans = Windows.Forms.DialogResult.Yes Then Me.Close()

    End Sub
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Unlike the menu and toolbar Save, this clears EtDeffile first, so WriteEtdSavefile gets
        ' no file name to write to.
        EtCreator.EtDeffile = ""
        EtCreator.WriteEtdSavefile(REDEFINE_DEFAULT_FILE)

    End Sub
    Private Sub btnDeleteET_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteET.Click
        Dim ans As System.Windows.Forms.DialogResult
        Dim msg As String

        ' Column 0 holds each table's Desc (see SetMainButtons), which is the key ETabs.Remove
        ' takes below.
        msg = "Delete Element Table: " & dgETs.Rows(dgETs.CurrentRow.Index).Cells(0).Value.ToString() & "?"
        ans = MessageBox.Show(msg, _
                                   "Delete Element Table?", _
                                   MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question)
        If ans = Windows.Forms.DialogResult.No Then Exit Sub
        If dgETs.CurrentRow.Index > -1 Then
            ETabs.Remove(dgETs.Rows(dgETs.CurrentRow.Index).Cells(0).Value.ToString())
        End If
        SetMainButtons()

    End Sub

    Private Sub btnShowET_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowET.Click
        ShowET()

    End Sub

    Private Sub btnShowETCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowETCol.Click
        If dgETs.CurrentRow.Index > -1 Then
            ETabs.Present(1, 1)
        End If

    End Sub

    Private Sub btnEditET_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditET.Click
        Call EditET()

    End Sub


    Public Sub ShowHelp()
        ' Points the help provider at Helpfile and opens its table of contents, with this form as
        ' the owner window.
        frmMain.HP.HelpNamespace = Helpfile
        Windows.Forms.Help.ShowHelp(Me, HP.HelpNamespace, HelpNavigator.TableOfContents)

    End Sub


    Public Sub ShowHelpIndex()
        frmMain.HP.HelpNamespace = Helpfile
        ' Same as ShowHelp, but opens the help index instead of the contents.
        Windows.Forms.Help.ShowHelp(Me, HP.HelpNamespace, HelpNavigator.Index)

    End Sub


    Private Sub ShowSelections()
        Dim tab As DataTable
        Dim r As DataRow

        ' Builds one line per row of the selected table, taking the first title field of each row,
        ' and shows them all in a single message box.
        tab = et.GetSelectedTable(False)
        msg = ""
        For Each r In tab.Rows
            msg += r(et.TitFld(1)) + vbCrLf
        Next r
        MessageBox.Show(msg)

    End Sub


    Private Sub Resiz()
        ' Centres the button group horizontally; for example, a client width of 800 and a group
        ' width of 400 give Left = 200.
        gbButtons.Left = (Me.ClientSize.Width - gbButtons.Width) \ 2
        ' Puts the group 1.1 of its own height plus the status bar above the bottom: height 600,
        ' group 50 and status bar 20 give Top = 600 - (55 + 20) = 525.
        gbButtons.Top = Me.ClientSize.Height - (gbButtons.Height * 1.1 + SB.Height)
        ' The grid fills the space above the group with a small gap: with Top 30 and the figures
        ' above, Height = 600 - (30 + 60 + 20) = 490, so the grid ends at 520, 5 pixels above the
        ' group.
        dgETs.Height = Me.ClientSize.Height - (dgETs.Top + gbButtons.Height * 1.2 + SB.Height)

    End Sub


    Public Sub SetMainButtons()
        Dim Fnd As Boolean
        Dim Filen, DBN As String

        Fnd = False
        Filen = ""
        DBN = ""

        ' Saves the current row before Rows.Clear, because clearing the backing table drops the
        ' grid's selection.
        If Not dgETs.CurrentRow Is Nothing Then
            ICurRow = dgETs.CurrentRow.Index
        End If
        tabET.Rows.Clear()
        For Each eti In ETabs
            ' File-based sources split gDSN into file and database name with FileParts; server
            ' sources show the server from gDSN and the catalog from gCat.
            Select Case eti.dsInfo.IDBTyp
                Case Global.ET.eDBType.Excel, Global.ET.eDBType.Access
                    FileParts(eti.dsInfo.gDSN, Filen, DBN)
                Case Global.ET.eDBType.SqlServer, Global.ET.eDBType.Oracle
                    Filen = eti.dsInfo.gDSN
                    DBN = eti.dsInfo.gCat
            End Select
            tabET.Rows.Add(eti.Desc, _
            DataSourceTyp(eti.dsInfo.IDBTyp), Filen, DBN)
            ' If the table EtCreator last worked on is in the collection, its row becomes the
            ' selection and replaces the remembered row, so a table that was just added or edited
            ' comes up selected.
            If Not EtCreator.et Is Nothing Then
                If EtCreator.et.Equals(eti) Then
                    ICurRow = tabET.Rows.Count - 1
                End If
            End If
        Next eti
        bs.DataSource = tabET
        ' Fnd is True exactly when at least one table is listed; every control below follows it,
        ' so with no tables, delete, edit, show and save are all disabled.
        If tabET.Rows.Count > 0 Then Fnd = True
        btnDeleteET.Enabled = Fnd
        btnDeleteAll.Enabled = Fnd
        btnEditET.Enabled = Fnd
        btnShowET.Enabled = Fnd
        btnShowETCol.Enabled = Fnd
        btnSave.Enabled = Fnd
        dgETs.Enabled = Fnd
        SaveToolStripMenuItem.Enabled = Fnd
        SaveAsToolStripMenuItem.Enabled = Fnd

        If dgETs.Rows.Count > 0 Then
            ' Clamps a stale index: with 3 rows, an ICurRow of -2 or 5 becomes 2, the last row.
            If ICurRow < 0 Or ICurRow >= dgETs.Rows.Count Then
                ICurRow = dgETs.Rows.Count - 1
            End If
            dgETs.CurrentCell = dgETs.Rows(ICurRow).Cells(0)
            dgETs.Rows(ICurRow).Selected = True
        End If
        dgETs.Refresh()

        ' The status bar shows EtCreator's current data-source text, or a closed notice when it
        ' has no data source.
        If Not EtCreator.ds Is Nothing Then
            SB.Text = EtCreator.ds.strCurDataSource
        Else
            SB.Text = "Current Data Source: Closed"
        End If
    End Sub


    Public Function CreateExcelObjects() As Boolean
        '*******************************************************************************
        'Purpose:  To create the Excel objects and set basic options.
        '
        'Inputs: None
        '
        'Outputs: None
        '
        ' Calls: Called By:
        '
        'Revision History:  Created 4/5/95
        '*******************************************************************************
        Try
            ' Late-bound COM creation stores the application, workbook and sheet in shared
            ' variables; any failure is reported and the function returns False.
            OExcel = CreateObject("Excel.Application")

            ' Setting this before Workbooks.Add makes the new workbook hold one sheet, which
            ' OSheet then refers to.
            OExcel.SheetsInNewWorkbook = 1
            OBook = OExcel.Workbooks.Add
            OSheet = OBook.Worksheets(1)

            Return True
        Catch ex As Exception
            MessageBox.Show("Error starting Excel Application." & vbCrLf & ex.message, _
                                         "Excel Launch Error.", _
                                         MessageBoxButtons.OK)

            Return False
        End Try
    End Function

    Private Sub ShowEt()
        '*******************************************************************************
        'Purpose:  Shows table given by clicking or selecting Element Table in main form
        '           and clicking 'Show Element Table' button or double clicking Element
        '           Table line.
        '
        'Inputs: nothing, but uses global variables
        '       ETSelecter:  'Form identifier for table
        '       clsEletabs.boss = clsEleTabs:  Class of tables
        '       et.Name: identifies table to show
        '
        ' Outputs: nothing explicit, but shows tables by calling
        '           .Present method of class
        '
        'Revision History:  Created 8/2/99
        '   8/4/99:  Made into a new routine
        '*******************************************************************************


        If ETabs.Count <= 0 Then

            Dim msg As String = "No Element Tables are currently defined."

            MessageBox.Show(msg, _
                         "No Element Tables Defined.", _
                         MessageBoxButtons.OK)

            Exit Sub
        End If

        ' Stops with a prompt when the grid has no current row index.
        If dgETs.CurrentRow.Index <= -1 Then

            Dim msg As String = "Select the Element Table to Show."

            MessageBox.Show(msg, _
                         "No Element Table selected.", _
                             MessageBoxButtons.OK)
            Exit Sub


        End If

        ' Syncs ICurRow with the grid, clamps it into range, and reselects that row so the
        ' highlight matches the table being shown.
        If dgETs.CurrentRow Is Nothing = False Then
            ICurRow = dgETs.CurrentRow.Index
        End If
        If ICurRow < 0 Or ICurRow >= dgETs.Rows.Count Then
            ICurRow = dgETs.Rows.Count - 1
        End If
        dgETs.CurrentCell = dgETs.Rows(ICurRow).Cells(0)
        dgETs.Rows(ICurRow).Selected = True

        ' Looks up the table by the description in column 0 and stores it in the shared et before
        ' presenting it.
        et = ETabs.Item(dgETs.Rows(ICurRow).Cells(0).Value.ToString)
        et.Present(1)


    End Sub

    Private Sub Delete()
        Dim ans As System.Windows.Forms.DialogResult
        Dim msg As String


        ' Returns without a message when the grid has no current row, for example when it is
        ' empty.
        If dgETs.CurrentRow Is Nothing Then Exit Sub
        ICurRow = dgETs.CurrentRow.Index
        If ICurRow <= -1 Then
            MessageBox.Show("No Element Table is currently selected.", _
                            "No Element Table Selected.", _
                            MessageBoxButtons.OK)

            Exit Sub
        End If

        msg = "Delete Element Table: " & _
                dgETs.Rows(ICurRow).Cells(0).Value.ToString & "?"
        ans = MessageBox.Show(msg, _
                                         "Delete Element Table?", _
                                         MessageBoxButtons.YesNo, _
                                         MessageBoxIcon.Question)
        If ans = Windows.Forms.DialogResult.No Then Exit Sub
        If dgETs.CurrentRow.Index > -1 Then
            ' After removal, SetMainButtons rebuilds the grid; ICurRow still points at the removed
            ' index, so it is clamped to the last row if it falls off the end.
            ETabs.Remove(dgETs.Rows(ICurRow).Cells(0).Value.ToString())
        End If
        SetMainButtons()

    End Sub

    Private Sub DeleteAll()
        Dim strMsg As String
        Dim ans As System.Windows.Forms.DialogResult

        strMsg = "Delete All Element Tables?"
        ans = MessageBox.Show(strMsg, _
                              "Delete All Element Tables?", _
                              MessageBoxButtons.YesNo, _
                              MessageBoxIcon.Question)

        If ans = Windows.Forms.DialogResult.Yes Then
            For I = 1 To ETabs.Count
                et = ETabs.Item(1)
                ETabs.Remove(et.Desc)
            Next I

            ' SetMainButtons then rebuilds from the now-empty ETabs and disables the table
            ' controls.
            tabET.Rows.Clear()
            SetMainButtons()
        End If
    End Sub

    Private Sub EditEt()
        Dim dlgres As DialogResult
        '**********************************************************************
        ' Purpose:  To allow Editing of currently defined Element Table by
        '       either passing it back to the Sql Server SelectET Form or the
        '       CreateEletabFromTable Form
        '
        ' Arguments: None (et variable passed as global variable)
        '               et:  Selected and defined Element Table
        '
        ' Calls: Called by:
        '
        ' Revision History: Created 7/11/00
        '*******************************************************************************
        If ETabs.Count <= 0 Then
            Dim msg As String = "No Element Tables are currently defined."
            MessageBox.Show(msg, _
                         "No Element Tables Defined.", _
                         MessageBoxButtons.OK)
            Exit Sub
        End If

        If dgETs.CurrentRow.Index <= -1 Then
            Dim msg As String = "Select the Element Table to Edit."
            MessageBox.Show(msg, _
                      "No Element Table selected.", _
                          MessageBoxButtons.OK)
            Exit Sub
        End If

        ' The table to edit is the one whose description is in the current grid row.
        et = ETabs.Item(dgETs.Rows(dgETs.CurrentRow.Index).Cells(0).Value.ToString)

        ' Copies the table's data-source settings into EtCreator's data source and opens it, so
        ' the editor form works against the source the table was built from.
        et.dsInfo.CopyTo(EtCreator.ds.dsInfo)
        EtCreator.ds.OpenDataSource()
        ' IAtSetup picks the editor: 1 opens the same-table form, and any other value opens the
        ' SQL form. Both receive the table and EtCreator, and EditEletab is called before
        ' ShowDialog so the form opens prefilled.
        If et.IAtSetup <> 1 Then
            frmCE = New ET_Creator.frmCreateEletabFromSql

            frmCE.et = et
            frmCE.etCreater = EtCreator
            frmCE.EditEletab()
            dlgres = frmCE.ShowDialog()
        Else ' Do same table Edit
            frmCERS2 = New ET_Creator.frmCreateEletabFromTable
            frmCERS2.et = et
            frmCERS2.etCreater = EtCreator
            frmCERS2.EditEletab()
            dlgres = frmCERS2.ShowDialog()
        End If
        If dlgres = Windows.Forms.DialogResult.OK Then
            EtCreator.et.Present(1)   ' the edit replaced et in ETabs by the table it made
        End If
        ' Runs whatever the dialog result, so the grid always reflects the collection after the
        ' editor closes.
        SetMainButtons()


    End Sub

    Sub AddEt()
        Dim J As Integer

        '*******************************************************************************
        'Purpose:  To allow addition of a currently defined Element Table by
        '       either passing it back to the Sql Server SelectET Form,
        '       CreateEletabFromTable Form, or the Output Data Source Form.
        '
        'Inputs:  DBI: global variable holding the current DataSource (clsEleTabDBInfo object).
        '       ElementTable, et: current element table (new and/or to be 'Copied')
        '
        ' Outputs: None
        '
        ' Calls:
        '
        'Revision History:     Created 7/12/00
        '*******************************************************************************

        J = ETabs.Count

        ' The shared et is passed ByRef, so CreateET may replace it.
        Call CreateET(et)

    End Sub
    Public Function CreateET(ByRef et As ET.clsETEleTab) As Boolean
        ' Copies the application's preferences into a fresh creator preference object; the
        ' table-definition directory is given the save-file directory. Init must run before
        ' ShowCreateEletabForms.
        Dim EtPref As New ET_Creator.clsPref
        With EtCreator
            EtPref.DefDataSourceDir = Pref.DefDBDir
            EtPref.DefExDir = Pref.DefExDir
            EtPref.DefMDA_DB_Dir = Pref.DefMDADir
            EtPref.DefSFDir = Pref.DefSFDir
            EtPref.DefEtdDir = Pref.DefSFDir
            EtPref.DefSqlServerDatabase = Pref.DefSqlServerDatabase
            EtPref.DefSqlServerServer = Pref.DefSqlServerServer
            EtPref.DefMDADB = Pref.DefSqlServerMDADatabase
            EtPref.MDAccessDir = Pref.MDAccessDir
            .Init(EtPref)
            .Helpfile = Helpfile
            .bLimitedVersion = bLimitedVersion
            .bMDAccess = False
        End With
        ' Hands the data-source info to EtCreator's DBI before the creation forms open.
        DBI.Copy(EtCreator.DBI)

        ' The function returns what the creation forms return; on False the grid is left alone,
        ' and on True it is rebuilt and the new table displayed.
        CreateET = EtCreator.ShowCreateEletabForms(ETabs)
        If CreateET = False Then Exit Function
        Call SetMainButtons()
        EtCreator.DisplayEt()


    End Function
    Private Sub btnDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAll.Click
        Call DeleteAll()

    End Sub


    Private Sub tsbNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNew.Click
        Call AddEt()

    End Sub

    Private Sub tsbOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbOpen.Click
        Call GetFileName(pref.DefSFDir, EtDeffile, _
       "Select Element Table Definition File to Open", _
       "Element Table Defs (*.etd)|*.etd|All Files (*.*)|*.*")
        ' Unlike the menu Open, this returns when no file was chosen, and it shows a table only
        ' when the read left tables in ETabs.
        If Len(EtDeffile) = 0 Then Exit Sub
        EtCreator.EtDeffile = EtDeffile
        EtCreator.ReadEtdSavefile(ETabs)
        SetMainButtons()
        If ETabs.Count > 0 Then Call ShowEt()
    End Sub

    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click
        ' Same as the menu Save: writes without the Save As flag, using EtCreator's current
        ' definition file name.
        Call EtCreator.WriteEtdSavefile(REDEFINE_DEFAULT_FILE)

    End Sub

    Private Sub tsbHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHelp.Click
        Call ShowHelp()
    End Sub

    Private Sub tsbShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbShow.Click
        Call ShowET()

    End Sub

    Private Sub tsbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEdit.Click
        Call EditET()

    End Sub

    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        Call AddET()

    End Sub


    Private Sub mnuShowHelpIndex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        ' Opens the help index through ShowHelpIndex, which also sets the help provider's
        ' namespace first.
        Call ShowHelpIndex()
    End Sub

End Class

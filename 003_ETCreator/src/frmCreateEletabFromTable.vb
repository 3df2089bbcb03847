''' <summary>
''' Lets the user pick a primary table from the data source's table list, see its columns, and build
''' a list of selected attribute fields that is written into the shared etCreater object. On load,
''' SetupForm fills the table combo and then Combo1Change queries the chosen table to list its
''' columns. The select buttons copy columns without duplicates and then call AllocateFields to size
''' etCreater's field arrays. OK writes "Table.Column" titles through SetupTableFormAtrInfo before
''' building the query. EditEletab sets IEdit to 1 so Load skips SetupForm, reads the existing setup
''' from et, and runs SetupForm itself; etCreater (and et for editing) must be assigned before the
''' form is shown.
''' </summary>
Public Class frmCreateEletabFromTable
    Public IEdit, I, J As Integer
    Public bLoaded As Boolean = False
    Public et As ET.clsETEleTab
    Public etCreater As ET_Creator.clsEletabCreator

    Private Sub CreateEletab_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Runs before any field selection, so the count always starts from zero.
        etCreater.NAtFlds = 0

        If IEdit = 0 Then
            SetupForm()
        End If

    End Sub

    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTable.SelectedIndexChanged
        Combo1Change()
    End Sub


    Private Sub btnSelectFields_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelectFields.Click
        Dim unique As Boolean

        Frame2.Enabled = True
        etCreater.NAtFlds = 0

        ' Adds each highlighted available column unless a column with the same text is already
        ' selected. Example: available A, B, C with B already selected; highlighting B and C adds
        ' only C.
        For I = 0 To lbAvlAtr.Items.Count - 1
            If lbAvlAtr.GetSelected(I) = True Then
                unique = True
                For J = 0 To lbSelAtr.Items.Count - 1
                    If lbAvlAtr.Items(I).ToString = lbSelAtr.Items(J).ToString Then
                        unique = False
                        Exit For
                    End If
                Next J

                If unique Then
                    etCreater.NAtFlds += 1
                    lbSelAtr.Items.Add(lbAvlAtr.Items(I))
                End If
            End If

        Next I

        ' The loop only counted new additions, so the count is replaced with the full selected
        ' list size (2 in the example above).
        etCreater.NAtFlds = lbSelAtr.Items.Count

        AllocateFields()

    End Sub

    Public Sub AllocateFields()

        ' Each array runs from 0 to NAtFlds+1, so 3 fields give indices 0..4. Titles are written
        ' from index 1 by SetupTableFormAtrInfo, and index 0 is left unused by this form.
        ReDim etCreater.AtFldTit(0 To etCreater.NAtFlds + 1) : ReDim etCreater.AtFldTab(0 To etCreater.NAtFlds + 1) : ReDim etCreater.AtFldTabIdx(0 To etCreater.NAtFlds + 1) : ReDim etCreater.AtFldTabFld(0 To etCreater.NAtFlds + 1) : ReDim etCreater.IDspOnly(0 To etCreater.NAtFlds + 1)

        For Me.I = 1 To etCreater.NAtFlds + 1
            etCreater.AtFldTit(I) = "" : etCreater.AtFldTab(I) = "" : etCreater.AtFldTabIdx(I) = "" : etCreater.AtFldTabFld(I) = ""
        Next I

        ' Linkage definition becomes possible only once at least one field is selected.
        If lbSelAtr.Items.Count > 0 Then
            btnAddTables.Enabled = True
        End If
    End Sub

    Private Sub btnOK_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        IEdit = 0
        ' Writes the table name, count and titles into etCreater before SetupNewTableFormSql runs.
        SetupTableFormAtrInfo()

        etCreater.SetupNewTableFormSql()

        etCreater.ETName = Me.cmbTable.Text

        ' Falls back to a select-all query when nothing is selected, or when every column is
        ' selected and there are no extra linked fields. Database type 3 addresses a worksheet as
        ' [name$] instead of a table.
        If lbSelAtr.Items.Count = 0 Or (lbSelAtr.Items.Count = lbAvlAtr.Items.Count And etCreater.NAtFldsExt = 0) Then
            If etCreater.ds.dsInfo.IDatabaseType = 3 Then
                etCreater.RSSql = "Select * From [" & etCreater.ds.WorkSheetName & "$]"        'Load All fields, query supplied
            Else
                etCreater.RSSql = "Select * From " & AB(cmbTable.Text)        'Load All fields, query supplied
            End If
        End If

        ' The extra-field count is cleared only after the test above has used it.
        etCreater.NAtFldsExt = 0

        Me.Close()
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnDefAtr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAddTables.Click
        Dim frmAt As ET_Creator.frmAtIdx

        ' frmAtIdx receives the same etCreater instance, so whatever it defines is kept on this
        ' creator.
        If ChkSelections() Then
            SetupTableFormAtrInfo()

            frmAt = New frmAtIdx
            frmAt.etCreater = Me.etCreater
            frmAt.ShowDialog()
        Else
            MessageBox.Show("First select the: " & vbCrLf & vbCrLf & "Attribute Fields." & vbCrLf & vbCrLf & "Then Click here to define additional linkage.", "Initial values not set.", MessageBoxButtons.OK)
        End If


    End Sub


    ''' <summary>
    ''' True exactly when the selected list has at least one entry.
    ''' </summary>
    Private Function ChkSelections() As Boolean
        ChkSelections = True
        If lbSelAtr.Items.Count <= 0 Then ChkSelections = False
    End Function


    Public Sub SetupForm()

        'Setup Combo table box with files
        cmbTable.Items.Clear()
        LoadTabls2combo(cmbTable)

        ' The frame caption shows how many tables were loaded.
        Frame1.Text = "Available Primary Tables: " & cmbTable.Items.Count

        bLoaded = True

        ' Skipped, as is Combo1Change below, when TblofTbls has no rows. Setting the index fires
        ' SelectedIndexChanged, which now passes the bLoaded guard.
        If cmbTable.Items.Count > 0 Then cmbTable.SelectedIndex = 0
        ' Stays disabled until fields are selected, even though selecting the first table clears
        ' the lists again.
        btnAddTables.Enabled = False

        If cmbTable.Items.Count > 0 Then Combo1Change()


    End Sub

    Sub EditEletab()
        Dim N1, N2, J As Integer

        ' With IEdit = 1, Load skips SetupForm because this method calls it after reading the
        ' stored setup.
        IEdit = 1   '1 = Edit only, 0 = Add new table

        et.GetAtSetup(etCreater.TblName, etCreater.ETName, etCreater.IDfld, etCreater.NTitFlds, etCreater.TitFlds, etCreater.NAtFlds, etCreater.NAtFldsExt, etCreater.AtFldTit, etCreater.AtFldTab, etCreater.AtFldTabIdx, etCreater.AtFldTabFld)

        SetupForm()

        'Find index of combo to match element table name

        For I = 1 To cmbTable.Items.Count
            ' The loop runs from 1 while combo indexes start at 0, hence I - 1.
            If RB(et.Name) = cmbTable.Items(I - 1) Then 'Required because of the truncated string
                cmbTable.SelectedIndex = I - 1
                Exit For
            End If
        Next I

        Frame2.Enabled = True
        lbSelAtr.Items.Clear()

        ' This local J shadows the form field and acts as a flag: 1 means the index field is
        ' already among the base-table titles.
        J = 0

        For I = 1 To et.NAtFldsO  'Number of Selected fields from base table
            lbSelAtr.Items.Add(RB(et.AtFldTit(I)))
            If RB(et.AtFldTit(I)) = et.IdxFld Then J = 1  'See if base table attribute already contains the index
        Next I

        'If Index field ID is not included in Data Dictionary select list, add it

        If J = 0 Then
            ' Example: IdxFld "ID" and first title "Name" adds both. If the title were " id ", the
            ' trimmed lower-case comparison treats it as equal and adds only ID.
            lbSelAtr.Items.Add(et.IdxFld)
            If et.IdxFld.Trim.ToLower <> et.TitFld(1).Trim.ToLower Then
                lbSelAtr.Items.Add(RB(et.TitFld(1)))       'Also add the Title Field (first Field) if not equal the index field
            End If
        End If

        N1 = et.NAtFlds : If J = 0 Then N1 += 1

        N2 = 0
        If et.IdxFld.Trim.ToLower <> et.TitFld(1).Trim.ToLower Then
            N1 += 1  'Will have all TitFields in list by this time
            N2 += 1
        End If

    End Sub

    Sub SetupTableFormAtrInfo()
        Dim b As Boolean

        b = True

        etCreater.TblName = cmbTable.Text
        etCreater.NAtFlds = lbSelAtr.Items.Count

        For I = 0 To lbSelAtr.Items.Count - 1
            etCreater.AtFldTit(I + 1) = etCreater.TblName + "." + lbSelAtr.Items(I)
        Next I

    End Sub

    Sub Combo1Change()
        Dim RSt As DataTable = Nothing
        Dim TblName As String

        ' bLoaded stays False until SetupForm has filled the combo, so selection changes made
        ' during setup do not query the database.
        If bLoaded = True Then                                          'Sub Always runs on load
            TblName = AB(Me.cmbTable.Text)

            lbAvlAtr.Items.Clear()
            ' Changing tables discards both lists and any selection made on the previous table.
            lbSelAtr.Items.Clear()
            btnAddTables.Enabled = False

            ' The whole table is opened only to read its column names; failure shows a message and
            ' leaves both lists empty.
            If GlbSubs.OpenTable("Select * from " & TblName, RSt, etCreater.ds.Dbo.cnn) Then
                For Each GlbSubs.Col In RSt.Columns
                    lbAvlAtr.Items.Add(GlbSubs.Col.ColumnName)
                Next
                Label2.Text = "Columns for " & TblName & ":" & RSt.Columns.Count
            Else
                MsgBox("Error loading fields for: " & TblName, , "Error Opening Table: " & TblName)
            End If
        End If

    End Sub

    Public Sub LoadTabls2combo(ByRef Combo1 As ComboBox)

        ' One combo entry is added for each row's Table_Name value, in row order.
        For Each GlbSubs.Row In etCreater.ds.TblofTbls.Rows
            Combo1.Items.Add(GlbSubs.Row("Table_Name"))
        Next

    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Resets edit mode so a later load of this form instance starts in add mode.
        Me.IEdit = 0
        Me.Close()
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnClearSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearSelected.Click
        ' NAtFlds is not changed here; the next select button recomputes it from the list.
        Me.lbSelAtr.Items.Clear()
        Me.btnAddTables.Enabled = False
    End Sub

    Private Sub Frame2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frame2.Enter

    End Sub
    Private Sub btnSelectAllFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAllFields.Click
        Dim unique As Boolean
        Frame2.Enabled = True

        ' Works like btnSelectFields but takes every available column regardless of highlighting,
        ' again skipping ones already selected.
        For I = 0 To Me.lbAvlAtr.Items.Count - 1


            unique = True
            For J = 0 To Me.lbSelAtr.Items.Count - 1
                If lbAvlAtr.Items(I).ToString = lbSelAtr.Items(J).ToString Then
                    unique = False
                    Exit For
                End If
            Next J

            If unique Then
                etCreater.NAtFlds += 1
                Me.lbSelAtr.Items.Add(lbAvlAtr.Items(I))
            End If


        Next I

        ' Sized by the selected count, since after this loop every available column is in the
        ' selected list.
        etCreater.NAtFlds = Me.lbSelAtr.Items.Count

        AllocateFields()

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' The help file path is copied to the help provider, then its keyword index is opened at
        ' this form's topic.
        etCreater.HP.HelpNamespace = etCreater.Helpfile

        Help.ShowHelp(Me, etCreater.HP.HelpNamespace, HelpNavigator.KeywordIndex, "Query Creation with Element Selector")
    End Sub
End Class

' Lets the user build an element table from an SQL query, or edit an existing one, against the
' data source held by etCreater. Loading fills a table picker that writes a default query. Test
' runs the query into etCreater.DataTbl and lists its columns as index, title and attribute
' choices. OK copies those choices into etCreater, asks it to create the table, then adds or
' replaces it in etCreater.ETabs. EditEletab must run before the form loads so that the saved
' query is not overwritten.
Imports ET
Imports System.Data.OleDb
Imports MDGCreator 'for creating the databse

Public Class frmCreateEletabFromSql
    ''' <summary>
    ''' The table being edited or created; OK replaces it with the result of CreateEletab and stores
    ''' it in ETabs.
    ''' </summary>
    Public et As clsETEleTab
    ''' <summary>
    ''' Must be set before the form loads, since Load reads its data source, table list and database
    ''' type.
    ''' </summary>
    Public etCreater As clsEletabCreator

#Region "declarations"

    Dim bLoaded As Boolean = False
    ''' <summary>
    ''' The query text as of the last Test, or as loaded by EditEletab; SetupSqlFormAtrInfo stores
    ''' this, not later edits of txtSql.
    ''' </summary>
    Dim Sql As String
    ''' <summary>
    ''' 0 when creating a table, 1 after EditEletab; Load and Test use it to choose between defaults
    ''' and the saved setup.
    ''' </summary>
    Dim IEdit As Integer
    ''' <summary>
    ''' Number of entries EditEletab put in each list, used to walk them when restoring selections.
    ''' </summary>
    Dim N As Integer

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub ResizeForm()

    End Sub

    Private Sub CreateRSEletab2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ResizeForm()
    End Sub

    Private Sub CreateRSEletab2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If txtSql.Text.Trim.Length = 0 Then txtSql.Text = "Select * from [table...]"

        bLoaded = True

        ResizeForm()

        If txtSql.Text.Trim.Length = 0 Then txtSql.Text = "Select * from [table...]"
        ResizeForm()

        cmbTable.Items.Clear()
        LoadTabls2combo()

        bLoaded = True

        ' Excel 2007 or newer workbooks are queried by worksheet, so the table picker is not
        ' offered, although the first entry is still selected below.
        If etCreater.ds.dsInfo.IDatabaseType = MDGenSubs.enumDatabaseType.edtExcel2007OrNewerworkbook Then
            cmbTable.Enabled = False
        End If

        If cmbTable.Items.Count > 0 And IEdit = 0 Then   ' an edit keeps the table's own Sql
            cmbTable.SelectedIndex = 0
            Combo1Change()
        End If

    End Sub

#Region "Combo1"

    ''' <summary>
    ''' Builds a select-all query for the chosen table; for Excel it uses the OLE DB sheet form
    ''' [Name$] with the workbook's worksheet name instead of the combo text.
    ''' </summary>
    Sub Combo1Change() Handles cmbTable.SelectedIndexChanged

        If etCreater.ds.dsInfo.IDatabaseType = MDGenSubs.enumDatabaseType.edtExcel2007OrNewerworkbook Then
            txtSql.Text = "Select * From [" & etCreater.ds.WorkSheetName & "$]"
        Else
            txtSql.Text = "Select * From " & cmbTable.Text

        End If

    End Sub

    Public Sub LoadTabls2combo()
        ' Each row of the table-of-tables gives one entry through its Table_Name column, in row
        ' order.
        For Each GlbSubs.Row In etCreater.ds.TblofTbls.Rows
            cmbTable.Items.Add(GlbSubs.Row.Item("Table_Name"))
        Next GlbSubs.Row

    End Sub
#End Region

#Region "Button - btnTestSql click"

    Private Sub btnTestSql_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles btnTestSql.Click

        Sql = LTrim(txtSql.Text)

        ' On failure OK is disabled, so an element table can only be created from a query that
        ' last ran.
        If Not OpenTable(Sql, etCreater.DataTbl, etCreater.ds.Dbo.Cnn) Then
            lblSqlResult.Text = "Result: Problem with the Sql Statement."
            btnOK.Enabled = False
            Exit Sub
        Else
            lblSqlResult.Text = "Result: Datatable returned with " & etCreater.DataTbl.Rows.Count.ToString & " rows."
        End If

        cmbIndexField.Enabled = True
        lbTitleFields.Enabled = True
        List2.Enabled = True
        txtName.Enabled = True
        btnOK.Enabled = True

        cmbIndexField.Items.Clear()
        lbTitleFields.Items.Clear()
        List2.Items.Clear()

        ' The three lists get the columns in the same order, so a column's Ordinal is also its
        ' index in List2; every attribute starts checked.
        For Each GlbSubs.Col In etCreater.DataTbl.Columns
            cmbIndexField.Items.Add(GlbSubs.Col.ColumnName)
            lbTitleFields.Items.Add(GlbSubs.Col.ColumnName)
            List2.Items.Add(GlbSubs.Col.ColumnName, True)
        Next

        Dim N As Integer
        Dim fnd As Boolean
        Dim fndAtr As Boolean
        Dim N2 As Integer

        ' Editing restores the saved index field, title fields and attribute checks onto the
        ' columns the query returned.
        If IEdit Then
            fnd = False
            N = etCreater.DataTbl.Columns.Count
            For i As Integer = 1 To N
                If et.IdxFld = cmbIndexField.Items(i - 1).ToString Then
                    cmbIndexField.SelectedIndex = i - 1
                    fnd = True
                End If
                For k As Integer = 1 To et.nTitFlds
                    If RB(et.TitFld(k)) = lbTitleFields.Items(i - 1).ToString Then lbTitleFields.SetSelected(i - 1, True)
                Next k
            Next i

            ' Unchecks each column whose name is not among the table's saved attribute fields,
            ' found through its Ordinal.
            For Each GlbSubs.Col In etCreater.DataTbl.Columns
                fndAtr = False
                For j As Integer = 1 To et.NAtFlds
                    If GlbSubs.Col.ColumnName = RB(et.AtFldTit(j)) Then
                        fndAtr = True
                        Exit For
                    End If
                Next
                If Not fndAtr Then
                    List2.SetItemCheckState(GlbSubs.Col.Ordinal, CheckState.Unchecked)
                End If
            Next
            ' If the saved index field is no longer a column, the first column is selected; if no
            ' saved title matches, the second column is used, or the first when only one exists.
            If Not fnd And lbTitleFields.Items.Count > 0 Then
                cmbIndexField.SelectedIndex = 0
            End If
            If lbTitleFields.SelectedItems.Count = 0 Then
                If lbTitleFields.Items.Count > 1 Then
                    lbTitleFields.SelectedIndex = 1
                ElseIf lbTitleFields.Items.Count > 0 Then
                    lbTitleFields.SelectedIndex = 0
                End If
            End If
        Else
            ' A new table defaults to column 0 as index and column 1 as title, which needs at
            ' least two columns; with one column nothing is preselected.
            If etCreater.DataTbl.Columns.Count > 1 Then
                cmbIndexField.SelectedIndex = 0
                lbTitleFields.SelectedIndex = 1
            End If
            ' The default name counts existing tables, e.g. two tables give EleTab3.
            If txtName.Text.Length = 0 Then txtName.Text = "EleTab" & (etCreater.ETabs.Count + 1).ToString
        End If

        AcceptButton = btnOK

    End Sub
#End Region

#Region "Buttons - btnOK Click, setup sql stuff"

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim et1 As clsETEleTab

        For Each et1 In etCreater.ETabs
            ' The Equals test skips the table being edited, so it may keep its own name.
            If txtName.Text = et1.Desc And Not et1.Equals(et) Then
                MsgBox(et1.Desc & " is an Element Table name already in use.", , "Element Table Name already defined.")
                Exit Sub
            End If
        Next et1

        SetupSqlFormAtrInfo()

        etCreater.bDateTrunc = chkDateTrunc.Checked
        ' Holds the table reference from before CreateEletab, which receives et; Replace uses it
        ' to find the existing entry. If creation fails the form stays open.
        Dim eto As clsETEleTab = et


        If Not etCreater.CreateEletab(0, False, et) Then
            Exit Sub
        End If

        If IEdit = 1 Then
            etCreater.ETabs.Replace(eto, eto.Desc, et, et.Desc)
        Else
            etCreater.ETabs.Add(et, et.Desc)
        End If
        etCreater.et = et 'last creation


        Me.Close()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub


    ''' <summary>
    ''' Copies the form's choices into etCreater's 1-based arrays, leaving slot 0 unused.
    ''' </summary>
    Sub SetupSqlFormAtrInfo()

        Dim Add As Boolean = False, ReDim1 As Boolean = False

        etCreater.NAtFlds = List2.Items.Count
        Dim i As Integer, j As Integer, k As Integer, kk As Integer, ii As Integer

        Try
            If etCreater.AtFldTit Is Nothing Then
                ReDim1 = True
            ElseIf etCreater.AtFldTit.Length <> etCreater.NAtFlds + 1 Then
                ReDim1 = True
            End If

            If ReDim1 Then
                ' Arrays are reallocated when missing or of a different size, and the titles are
                ' blanked.
                ReDim etCreater.AtFldTit(etCreater.NAtFlds + 1)
                ReDim etCreater.IDspOnly(etCreater.NAtFlds + 1)
                For i = 1 To etCreater.NAtFlds + 1
                    etCreater.AtFldTit(i) = ""
                Next i
            End If


            ' k counts fields kept, in column order. Example: with columns A, B, C, only C
            ' checked, index A and title B, IncTitIdx checked gives A, B, C and NAtFlds 3;
            ' unchecked it gives only C and NAtFlds 1.
            k = 0
            For j = 0 To List2.Items.Count - 1
                Add = False

                If List2.GetItemChecked(j) Then Add = True

                If IncTitIdx.Checked Then
                    If List2.Items(j).ToString = cmbIndexField.Text Then Add = True

                    For i = 1 To lbTitleFields.SelectedItems.Count
                        If List2.Items(j).ToString = lbTitleFields.SelectedItems(i - 1).ToString Then Add = True
                    Next i
                End If

                If Add Then
                    k = k + 1
                    etCreater.AtFldTit(k) = List2.Items(j).ToString
                End If
            Next j

            etCreater.NAtFlds = k

            ' An empty selection falls back to the index field as the single attribute.
            If etCreater.NAtFlds = 0 Then
                etCreater.NAtFlds = 1
                etCreater.AtFldTit(1) = cmbIndexField.Text
            End If

            etCreater.NTitFlds = lbTitleFields.SelectedItems.Count
            ' Resized to the selected title count; slot 0 is unused.
            ReDim etCreater.TitFlds(etCreater.NTitFlds)

            For i = 1 To lbTitleFields.SelectedItems.Count
                etCreater.TitFlds(i) = lbTitleFields.SelectedItems(i - 1).ToString
            Next i

            etCreater.IDfld = cmbIndexField.Text
            etCreater.RSSql = Sql
            etCreater.ETName = txtName.Text

        Catch ex As Exception
            MessageBox.Show("A problem happened in the Setup of the Sql info for the Element Table." & vbCrLf & ex.Message,
                            "Element Table Setup Problem", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


    End Sub
#End Region


    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub
    ''' <summary>
    ''' Loads et's saved setup into etCreater and Sql, then lists the saved fields so selections can
    ''' be shown before any query is run.
    ''' </summary>
    Public Sub EditEletab()

        IEdit = 1

        et.GetTabSetup(Sql, etCreater.ETName, etCreater.IDfld, etCreater.NTitFlds, etCreater.TitFlds, etCreater.NAtFlds, etCreater.AtFldTit)

        txtSql.Text = Sql


        cmbIndexField.Items.Clear()
        lbTitleFields.Items.Clear()
        List2.Items.Clear()

        Dim fnd As Integer = 0

        For i As Integer = 1 To et.NAtFlds
            List2.Items.Add(RB(et.AtFldTit(i)))
            cmbIndexField.Items.Add(RB(et.AtFldTit(i)))
            lbTitleFields.Items.Add(RB(et.AtFldTit(i)))
            If RB(et.AtFldTit(i)) = et.IdxFld Then fnd = 1
        Next i

        ' When the index field is not among the attributes, the index and title fields are
        ' appended so they can still be selected. For example, 3 attributes and 2 titles give 6
        ' entries, matching N below.
        If fnd = 0 Then
            List2.Items.Add(et.IdxFld)
            cmbIndexField.Items.Add(et.IdxFld)
            lbTitleFields.Items.Add(et.IdxFld)
            For i As Integer = 1 To et.NTitFlds
                List2.Items.Add(RB(et.TitFld(i)))
                cmbIndexField.Items.Add(RB((et.TitFld(i))))
                lbTitleFields.Items.Add(RB(et.TitFld(i)))
            Next
        End If

        ' fnd 1 maps to Checked and 0 to Unchecked, so fields are included automatically only when
        ' the index was stored as an attribute.
        IncTitIdx.CheckState = fnd
        chkDateTrunc.Checked = et.bDateTrunc

        N = et.NAtFlds
        If fnd = 0 Then N = N + 1 + et.NTitFlds

        For i As Integer = 1 To N
            If et.IdxFld = cmbIndexField.Items(i - 1) Then cmbIndexField.SelectedIndex = i - 1
            For k As Integer = 1 To et.NTitFlds
                If RB(et.TitFld(k)) = lbTitleFields.Items(i - 1) Then lbTitleFields.SetSelected(i - 1, True)
            Next
        Next

        txtName.Text = et.Desc 'must be last'
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        ' Points the help provider at etCreater's help file, then opens its keyword index at this
        ' topic.
        etCreater.HP.HelpNamespace = etCreater.Helpfile
        Help.ShowHelp(Me, etCreater.HP.HelpNamespace, HelpNavigator.KeywordIndex, "Query Creation with Element Selector")

    End Sub

    Private Sub btnTableMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTableMenu.Click

        ' The table form shares etCreater; on OK it leaves the query and name there, which are
        ' copied back into the text boxes.
        Dim form = New frmCreateEletabFromTable() With {
            .etCreater = etCreater
        }
        If form.ShowDialog() = DialogResult.OK Then

            txtSql.Text = etCreater.RSSql
            txtName.Text = etCreater.ETName

        End If

    End Sub

End Class

''' <summary>
''' Lets the user link attribute fields of the owning fCTFT form to a table, an index column and a
''' title column, editing these links in a grid. On load it fills the table list from MDABuilder's
''' TblofTbls, the attribute list from fCTFT, and the grid from attributes that already name a
''' table. Choosing a table reloads both column lists by querying that table. fCTFT and MDABuilder
''' must be set before the form loads; only OK copies grid rows back into fCTFT, while Cancel closes
''' without writing.
''' </summary>
Public Class frmAtIdx
    Public fCTFT As frmCreateTableFromTable
    Public MDABuilder As clsMDABuilder

    Private Sub AtIdx_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ai As Integer
        cmbTab.Items.Clear()
        For Each GlbSubs.Row In MDABuilder.ds.TblofTbls.Rows
            cmbTab.Items.Add(GlbSubs.Row.Item("Table_Name"))
        Next
        ' Needs at least one table row, since index 0 must exist.
        cmbTab.SelectedIndex = 0
        cmbAtr.Items.Clear()

        ' The fCTFT arrays are used 1-based, from 1 to NAtFlds; an attribute counts as linked only
        ' when its AtFldTab is not blank.
        For ai = 1 To fCTFT.NAtFlds
            cmbAtr.Items.Add(fCTFT.AtFldTit(ai))
            If fCTFT.AtFldTab(ai).Trim.Length > 0 Then
                DGV1.Rows.Add(fCTFT.AtFldTit(ai), fCTFT.AtFldTab(ai), fCTFT.AtFldTabIdx(ai), fCTFT.AtFldTabFld(ai))
            End If
        Next

        cmbAtr.SelectedIndex = 0
        LoadCmbs()

    End Sub
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim sMsgBr As Boolean = False
        ' Grid column 0 holds the attribute title, and each attribute may have only one link, so a
        ' title already in the grid blocks the add.
        For iatr As Integer = 0 To DGV1.Rows.Count - 1
            If DGV1.Item(0, iatr).Value.ToString = cmbAtr.Text Then
                sMsgBr = True
                Exit For
            End If
        Next
        If sMsgBr Then
            MessageBox.Show("Attribute is currently in a link definition.  Multiple links with the same attribute is currenly unavailable.", "Attribute is in use.")
        Else
            DGV1.Rows.Add(cmbAtr.Text, cmbTab.Text, cmbIdx.Text, cmbTit.Text)
        End If
    End Sub

    Private Sub cmbTab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTab.SelectedIndexChanged
        LoadCmbs()
    End Sub

    ''' <summary>
    ''' For a non-blank table name, runs a Select * on that name passed through AB and lists every
    ''' result column in both lists; if OpenTable returns False, both lists stay empty.
    ''' </summary>
    Private Sub LoadCmbs()
        Dim dt As DataTable = Nothing
        cmbIdx.Items.Clear()
        cmbTit.Items.Clear()
        If Len(Trim(cmbTab.Text)) > 0 Then
            If OpenTable("Select * from " & AB(cmbTab.Text), dt, MDABuilder.ds.cnn) Then
                For Each GlbSubs.Col In dt.Columns
                    cmbIdx.Items.Add(GlbSubs.Col.ColumnName)
                    cmbTit.Items.Add(GlbSubs.Col.ColumnName)
                Next
                cmbIdx.SelectedIndex = 0
                cmbTit.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim sMsgBr As Boolean = False
        Dim iatr As Integer
        Dim irow As Integer
        ' Every link is cleared first, so attributes whose rows were deleted from the grid end up
        ' unlinked.
        For iatr = 1 To fCTFT.NAtFlds
            fCTFT.AtFldTab(iatr) = ""
            fCTFT.AtFldTabIdx(iatr) = ""
            fCTFT.AtFldTabFld(iatr) = ""
        Next
        For irow = 0 To DGV1.Rows.Count - 1
            For iatr = 1 To fCTFT.NAtFlds
                ' Grid columns are title, table, index column and title column, matched to an
                ' attribute by its title.
                If DGV1.Item(0, irow).Value.ToString = fCTFT.AtFldTit(iatr) Then
                    fCTFT.AtFldTab(iatr) = DGV1.Item(1, irow).Value.ToString
                    fCTFT.AtFldTabIdx(iatr) = DGV1.Item(2, irow).Value.ToString
                    fCTFT.AtFldTabFld(iatr) = DGV1.Item(3, irow).Value.ToString
                End If
            Next
        Next
        Me.Close()

    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If DGV1.Rows.Count = 0 Then
            MessageBox.Show("No Rows are currently Defined.", "No Rows Defined.")
            Exit Sub
        End If
        If DGV1.SelectedRows.Count = 0 Then
            MessageBox.Show("No Row is currently Selected.", "No Row Selected.")
            Exit Sub
        End If
        Dim drow As DataGridViewRow
        For Each drow In DGV1.SelectedRows
            DGV1.Rows.Remove(drow)
        Next

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        MDABuilder.HP.HelpNamespace = MDABuilder.Helpfile
        ' Opens the help file's keyword index at a fixed keyword.
        Help.ShowHelp(Me, MDABuilder.HP.HelpNamespace, HelpNavigator.KeywordIndex, "Query Creation with Element Selector")
    End Sub
End Class

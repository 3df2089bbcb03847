''' <summary>
''' Edits the links between attribute fields and lookup tables. Each link is a grid row holding an
''' attribute title, a table, an index column and a title column. On load, the form reads the tables
''' from etCreater.ds.TblofTbls and the existing links from the 1-based AtFld arrays. Choosing a
''' table refills both column lists from that table's columns. OK rewrites every link from the grid,
''' and Cancel closes without touching the arrays, so etCreater must be set before the form is
''' shown.
''' </summary>
Public Class frmAtIdx

  Public etCreater As clsEletabCreator

  Private Sub AtIdx_Load(sender As Object, e As EventArgs) Handles Me.Load
    cmbTab.Items.Clear()

    For Each Row In etCreater.ds.TblofTbls.Rows
      cmbTab.Items.Add(Row("Table_Name"))
    Next
    ' Setting the index raises SelectedIndexChanged, which already runs LoadCmbs for the first
    ' table.
    cmbTab.SelectedIndex = 0

    cmbAtr.Items.Clear()

    Dim I As Integer
    For I = 1 To etCreater.NAtFlds
      cmbAtr.Items.Add(etCreater.AtFldTit(I))

      ' A blank table name means the attribute has no link, so no grid row is created for it.
      If etCreater.AtFldTab(I).Trim.Length > 0 Then
        DGV1.Rows.Add(etCreater.AtFldTit(I), _
                                 etCreater.AtFldTab(I), _
                                 etCreater.AtFldTabIdx(I), _
                                 etCreater.AtFldTabFld(I))
      End If
    Next

    cmbAtr.SelectedIndex = 0

    LoadCmbs()

  End Sub

  Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
    Dim IsAttrbInUse As Boolean = False
    Dim I As Integer
    For I = 0 To DGV1.Rows.Count - 1
      ' Column 0 holds the attribute title, and matching it here keeps at most one link per
      ' attribute.
      If DGV1.Item(0, I).Value.ToString = cmbAtr.Text Then
        IsAttrbInUse = True
        Exit For
      End If
    Next I

    If IsAttrbInUse Then
      MessageBox.Show("Attribute is currently in a link definition." & _
                      "  Multiple links with the same attribute is currenly unavailable.", _
                      "Attribute is in use.")
    Else
      DGV1.Rows.Add(cmbAtr.Text, cmbTab.Text, cmbIdx.Text, cmbTit.Text)
    End If
  End Sub

  Private Sub cmbTab_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTab.SelectedIndexChanged
    LoadCmbs()
  End Sub

  Private Sub LoadCmbs()
    Dim dt As DataTable = Nothing

    cmbIdx.Items.Clear()
    cmbTit.Items.Clear()

    ' With a blank table name no query runs, and both column lists stay empty.
    If Len(Trim(cmbTab.Text)) > 0 Then
      If OpenTable("Select * from " & AB(cmbTab.Text), dt, etCreater.ds.Dbo.cnn) Then
        ' The index and title lists offer the same column names, taken from the query's result
        ' schema.
        For Each Col In dt.Columns
          cmbIdx.Items.Add(Col.ColumnName)
          cmbTit.Items.Add(Col.ColumnName)
        Next
        cmbIdx.SelectedIndex = 0
        cmbTit.SelectedIndex = 0
      End If
    End If

  End Sub

  Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
    Dim Fnd As Boolean = False
    Dim Atr As Integer, Row As Integer

    'clear link data
    For Atr = 1 To etCreater.NAtFlds
      etCreater.AtFldTab(Atr) = ""
      etCreater.AtFldTabIdx(Atr) = ""
      etCreater.AtFldTabFld(Atr) = ""
    Next

    ' Each row is matched to attributes by title, so a row whose title equals no AtFldTit is
    ' dropped.
    For Row = 0 To DGV1.Rows.Count - 1
      For Atr = 1 To etCreater.NAtFlds
        If DGV1.Item(0, Row).Value.ToString = etCreater.AtFldTit(Atr) Then
          etCreater.AtFldTab(Atr) = DGV1.Item(1, Row).Value.ToString
          etCreater.AtFldTabIdx(Atr) = DGV1.Item(2, Row).Value.ToString
          etCreater.AtFldTabFld(Atr) = DGV1.Item(3, Row).Value.ToString
        End If
      Next Atr
    Next Row

    Me.Close()

  End Sub

  Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
    If DGV1.Rows.Count = 0 Then
      MessageBox.Show("No Rows are currently Defined.", "No Rows Defined.")
    Else
      If DGV1.SelectedRows.Count = 0 Then
        MessageBox.Show("No Row is currently Selected.", "No Row Selected.")
      Else
        For Each R As DataGridViewRow In DGV1.SelectedRows
          DGV1.Rows.Remove(R)
        Next R
      End If
    End If
  End Sub

  Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
    Me.Close()

  End Sub

  Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
    ' HelpNamespace is refreshed from Helpfile before each display.
    etCreater.HP.HelpNamespace = etCreater.Helpfile

    Help.ShowHelp(Me, etCreater.HP.HelpNamespace, HelpNavigator.KeywordIndex, "Query Creation with Element Selector")
  End Sub
End Class

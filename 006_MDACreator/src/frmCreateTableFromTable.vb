' Presents a dialog where the user picks a primary table, chooses which of its columns to keep,
' and builds a SELECT statement into RSSql for the caller to read after the dialog closes. Load
' fills the table combo from MDABuilder.ds.TblofTbls, and picking a table lists its columns in
' lbAvlAtr. The select buttons copy columns into lbSelAtr and size the parallel AtFld arrays
' through AllocateFields. The Add Tables button passes this form to frmAtIdx through fCTFT. OK
' qualifies the selected titles, then joins any linked tables into RSSql, or falls back to a plain
' Select *.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports GenSubs

Partial Public Class frmCreateTableFromTable
  Inherits System.Windows.Forms.Form
  Public IEdit As Integer
  Public I, J As Integer
  Public bLoaded As Boolean = False
  Public NAtFlds As Integer = 0
  ''' <summary>
  ''' These parallel arrays are used from index 1, so slot 0 stays empty, and one spare slot sits at
  ''' NAtFlds+1.
  ''' </summary>
  Public AtFldTit(NAtFlds + 1) As String
  Public AtFldTab(NAtFlds + 1) As String
  Public AtFldTabIdx(NAtFlds + 1) As String
  Public AtFldTabFld(NAtFlds + 1) As String
  Public IDspOnly(NAtFlds + 1) As Integer
  ''' <summary>
  ''' Counts selected rows whose AtFldTabFld is non-blank; their extra titles are appended after the
  ''' NAtFlds selected ones.
  ''' </summary>
  Public NAtFldsExt As Integer 'Extra fields for OBJ Tabl
  Public RSSql As String
  Public MDABuilder As clsMDABuilder
  Public TblName As String

  'Handles events for CreateElementTable
  Private Sub CreateEletab_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


    NAtFlds = 0 'Set # Attrib fields to 0
    If IEdit = 0 Then
      SetupForm()
    End If

  End Sub
  'Handles events for cmbTable
  Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTable.SelectedIndexChanged
    Combo1Change()

  End Sub
  'Handles events for btnSelectFields
  Private Sub btnSelectFields_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelectFields.Click
    Dim bFound As Boolean
    Frame2.Enabled = True
    NAtFlds = 0
    For I = 0 To lbAvlAtr.Items.Count - 1
      If lbAvlAtr.GetSelected(I) = True Then
        bFound = True
        For J = 0 To lbSelAtr.Items.Count - 1
          If lbAvlAtr.Items.Item(I).ToString = lbSelAtr.Items.Item(J).ToString Then
            bFound = False
            Exit For
          End If
        Next J
        If bFound = True Then
          NAtFlds = NAtFlds + 1
          Call lbSelAtr.Items.Add(lbAvlAtr.Items.Item(I))
        End If

      End If
    Next I
    ' Recounted from the list so fields picked on earlier clicks are included, not only this
    ' click's additions.
    NAtFlds = lbSelAtr.Items.Count
    Call AllocateFields()
  End Sub
  Public Sub AllocateFields()

    ' ReDim without Preserve discards any existing link entries; for example, 3 selected fields
    ' gives arrays indexed 0 to 4.
    ReDim AtFldTit(NAtFlds + 1)
    ReDim AtFldTab(NAtFlds + 1)
    ReDim AtFldTabIdx(NAtFlds + 1)
    ReDim AtFldTabFld(NAtFlds + 1)

    ReDim IDspOnly(NAtFlds + 1)
    For I = 1 To NAtFlds + 1
      AtFldTit(I) = "" 'Set the layers of Info to empty
      AtFldTab(I) = ""
      AtFldTabIdx(I) = ""
      AtFldTabFld(I) = ""
    Next I
    If lbSelAtr.Items.Count > 0 Then
      btnAddTables.Enabled = True
    End If
  End Sub
  Public Sub SetupNewTableFormSql()
    Dim I As Integer
    Dim FldsRs2, FromTot, Wheres, WheresTot As String
    NAtFldsExt = 0
    ' The first pass only counts, so AtFldTit and IDspOnly can be grown before the extra titles
    ' are written.
    For I = 1 To NAtFlds
      If Len(Trim(AtFldTabFld(I))) > 0 Then NAtFldsExt = NAtFldsExt + 1
    Next I
    ReDim Preserve AtFldTit(NAtFlds + NAtFldsExt + 1)
    ReDim Preserve IDspOnly(NAtFlds + NAtFldsExt + 1)
    NAtFldsExt = 0 'recount make sure.
    For I = 1 To NAtFlds
      If Len(Trim(AtFldTabFld(I))) > 0 Then
        NAtFldsExt = NAtFldsExt + 1
        ' Extras go after the selected titles; with NAtFlds=3 and rows 1 and 3 linked, they land
        ' at 4 and 5.
        AtFldTit(NAtFlds + NAtFldsExt) = GlbSubs.AddTableName(AtFldTab(I), AtFldTabFld(I))
      End If
    Next I
    FldsRs2 = "Select "
    For I = 1 To NAtFlds + NAtFldsExt
      ' Any title without a dot is prefixed with the primary table name so columns stay
      ' unambiguous across joined tables.
      If AtFldTit(I).Contains(".") = False Then AtFldTit(I) = TblName & "." & AtFldTit(I)
      FldsRs2 = FldsRs2 & AtFldTit(I) & ", "
    Next I
    ' Strips the trailing ", " left by the loop.
    FldsRs2 = FldsRs2.Substring(0, FldsRs2.Length - 2) & " "
    FromTot = "From " & GlbSubs.AB(TblName) & ", "
    WheresTot = "Where "
    Wheres = ""
    For I = 1 To NAtFlds
      If Len(Trim(AtFldTab(I))) > 0 Then
        FromTot = FromTot & GlbSubs.AB(AtFldTab(I)) & ", "
        ' Each linked row joins on its selected field equal to the linked table's index column.
        Wheres = Wheres & AtFldTit(I) & "=" & AtFldTab(I) & "." & AtFldTabIdx(I) & " and "
      End If
    Next I
    FromTot = FromTot.Substring(0, FromTot.Length - 2) & " "
    RSSql = FldsRs2 & FromTot
    ' Wheres ends in " and ", so cutting 4 characters leaves "a=b.c " with a trailing space; an
    ' empty Wheres omits the Where clause.
    If Wheres.Length >= 4 Then
      Wheres = Wheres.Substring(0, Wheres.Length - 4)
      RSSql = RSSql & WheresTot & Wheres
    End If

  End Sub
  'Handles events for btnOK
  Private Sub btnOK_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
    IEdit = 0

    Call SetupTableFormAtrInfo()

    SetupNewTableFormSql()
    ' Falls back to the whole table when nothing is selected, or when every column is selected and
    ' no join fields were added; Excel sources are addressed as [sheet$].
    If lbSelAtr.Items.Count = 0 Or (lbSelAtr.Items.Count = lbAvlAtr.Items.Count And NAtFldsExt = 0) Then
      If MDABuilder.ds.IDBTyp = eDBType.Excel Then
        RSSql = "Select * From [" & MDABuilder.ds.WorkSheetName & "$]"
      Else
        RSSql = "Select * From " & AB(cmbTable.Text)
      End If

    End If
    ' Cleared only after RSSql has been built.
    NAtFldsExt = 0 'Cancel added Join fields
    Me.Close()
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
  End Sub
  'Handles events for btnAddTables
  Private Sub btnDefAtr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAddTables.Click
    If ChkSelections() = True Then
      ' Titles are filled before the link dialog opens, so it sees the current selection.
      Call SetupTableFormAtrInfo()
      Dim FrmDefAtr As New frmAtIdx
      FrmDefAtr.fCTFT = Me
      FrmDefAtr.MDABuilder = MDABuilder
      Call FrmDefAtr.ShowDialog()
    Else
      MessageBox.Show("First select the: " & vbCrLf & vbCrLf & "Attribute Fields." & vbCrLf & vbCrLf & "Then Click here to define additional linkage.", "Initial values not set.", MessageBoxButtons.OK)
    End If
  End Sub
  Private Function ChkSelections() As Boolean
    Dim rval As Boolean = True

    If lbSelAtr.Items.Count <= 0 Then
      rval = False
    End If
    Return rval
  End Function

  Public Sub SetupForm()

    cmbTable.Items.Clear()
    Call LoadTabls2combo(cmbTable)
    Frame1.Text = "Available Primary Tables: " & cmbTable.Items.Count
    ' bLoaded is set before SelectedIndex changes, so the change handler reaches Combo1Change;
    ' Combo1Change is then called once more directly.
    bLoaded = True
    cmbTable.SelectedIndex = 0
    btnAddTables.Enabled = False

    Call Combo1Change()


  End Sub
  Public Sub SetupTableFormAtrInfo()

    Dim AtMissing As Boolean
    AtMissing = True
    ' Relies on AllocateFields having sized AtFldTit to at least the list count plus one.
    NAtFlds = lbSelAtr.Items.Count
    For I = 0 To lbSelAtr.Items.Count - 1
      AtFldTit(I + 1) = TblName + "." + lbSelAtr.Items.Item(I)
    Next I

  End Sub
  Public Sub Combo1Change()
    Dim rs As DataTable = Nothing
    'set up the attributes list using the table information.
    If bLoaded = True Then
      Dim tblnam As String
      tblnam = AB(cmbTable.Text)
      lbAvlAtr.Items.Clear()
      lbSelAtr.Items.Clear()
      btnAddTables.Enabled = False

      ' The column names come from the DataTable returned by a Select * on the chosen table.
      If OpenTable("Select * from " & tblnam, rs, MDABuilder.ds.cnn) = True Then
        For Each Col In rs.Columns
          Call lbAvlAtr.Items.Add(Col.ColumnName)
        Next
        Label2.Text = "Columns for " & tblnam & ":" & rs.Columns.Count
        ' TblName changes only when the table opened, so a failed load keeps the previous name.
        TblName = tblnam
      Else
        MsgBox("Error loading fields for: " & tblnam, , "Error Opening Table: " & tblnam)
      End If
    End If


  End Sub
  Public Sub LoadTabls2combo(ByRef Combo1 As ComboBox)
    For Each Row In MDABuilder.ds.TblofTbls.Rows

      Call Combo1.Items.Add(Row("Table_Name")) 'add it to the combo box

    Next

  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    IEdit = 0
    Me.Close()
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

  End Sub

  Private Sub btnClearSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearSelected.Click
    ' NAtFlds and the arrays are left as they are until the next selection or OK recomputes them.
    lbSelAtr.Items.Clear()
    btnAddTables.Enabled = False
  End Sub

  Private Sub Frame2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frame2.Enter

  End Sub

  Private Sub btnSelectAllFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAllFields.Click
    Dim bFound As Boolean
    Frame2.Enabled = True
    For I = 0 To lbAvlAtr.Items.Count - 1
      bFound = True
      For J = 0 To lbSelAtr.Items.Count - 1
        If lbAvlAtr.Items.Item(I).ToString = lbSelAtr.Items.Item(J).ToString Then
          bFound = False
          Exit For
        End If
      Next J
      If bFound = True Then
        NAtFlds = NAtFlds + 1
        Call lbSelAtr.Items.Add(lbAvlAtr.Items.Item(I))
      End If

    Next I
    ' After the loop every available column is in lbSelAtr, so the available count equals the
    ' selected count.
    NAtFlds = lbAvlAtr.Items.Count
    Call AllocateFields()
  End Sub

  Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
    MDABuilder.HP.HelpNamespace = MDABuilder.Helpfile
    ' The help keyword shown depends on the bMDAccess mode.
    If MDABuilder.bMDAccess = True Then
      Call Help.ShowHelp(Me, MDABuilder.HP.HelpNamespace, HelpNavigator.KeywordIndex, "Query Creation with Element Selector")
    Else
      Call Help.ShowHelp(Me, MDABuilder.HP.HelpNamespace, HelpNavigator.KeywordIndex, "Element Table Creation")
    End If
  End Sub
End Class

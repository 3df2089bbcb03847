' Lets the user view, add, edit and delete calculations for each element table in SelAts, with one
' tab per table. Load builds the tabs and selects the tab for Selat. Switching tabs repoints
' Selat, and LoadCalcs refills the list and marks that tab in ICalcDimFlg. Add and Change open
' frmCalcDef modally on Selat. Delete also renumbers selections and the position references held
' by later calculations. OK saves the tables whose tabs were marked.
Imports GenSubs.GSubs
Public Class frmCalc
    ''' <summary>
    ''' Load reads SelAts and Selat, so both must be assigned before the form is shown; afterwards
    ''' Selat follows the selected tab.
    ''' </summary>
    Public SelAts As clsMDAEleTabs
    Public Selat As clsMDAEleTab
    ''' <summary>
    ''' Loop variable shared by frmCalc_Load and btnOk_Click to walk SelAts.
    ''' </summary>
    Public et As clsMDAEleTab
    Public NDim As Integer
    Public IDim As Integer
    Public I As Integer
    ''' <summary>
    ''' Indexed by 1-based tab position; LoadCalcs sets an entry to 1 when that tab's calculations
    ''' are shown, and btnOk_Click saves only tables flagged 1.
    ''' </summary>
    Public ICalcDimFlg() As Integer
    Public NseCan() As Integer

    Private Sub frmCalc_Load(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) _
                             Handles MyBase.Load

        Dim Calc As MDA.clsCalculation
        Dim Tab As TabPage


        ' Removes any existing tabs so that tab positions follow the order of colEleTabs.
        If TabControl1.Controls.Count > 0 Then
            Do While TabControl1.Controls.Count > 0
                TabControl1.Controls.RemoveAt(0)
            Loop
        End If

        NDim = 0
        For Each et In SelAts.colEleTabs
            NDim = NDim + 1
            Tab = New TabPage(et.Desc)
            Tab.ToolTipText = "Select " & Plrl(et.Desc)
            TabControl1.Controls.Add(Tab)
            ' IDim is the 1-based position of the tab matching Selat by description; for example,
            ' the third table gives IDim 3 and SelectTab(2) below.
            If et.Desc = Selat.Desc Then
                IDim = NDim
            End If
            For Each Calc In et.Calcs
                Calc.bAdded = False
                Calc.bEdited = False
            Next
        Next


        ' ReDim gives bounds 0 to NDim, so 1-based tab positions index the array directly.
        ReDim ICalcDimFlg(NDim)
        ReDim NseCan(NDim)
        ' Layout runs after the tabs exist, because Resize_Redraw measures the first tab header.
        Call Resize_Redraw()
        ' Selecting the tab may raise SelectedIndexChanged, but LoadCalcs is still called so the
        ' list fills even when the index does not change.
        TabControl1.SelectTab(IDim - 1)
        Call LoadCalcs()

        If SelAts.bFlagChangeHistoryMessage Then
            MessageBox.Show("Deleting or Altering Existing Calculations, " & _
                            "can potentially alter the " & _
                            "'Change History' of previous plots displayed " & _
                            "during this session.", "Potential Change History Alteration Message.")
            ' Clearing the flag on SelAts stops the warning from repeating when the form is opened
            ' again.
            SelAts.bFlagChangeHistoryMessage = False
        End If

    End Sub


    Private Sub frmCalc_Resize(ByVal sender As Object, _
                               ByVal e As System.EventArgs) _
                               Handles MyBase.Resize

        Call Resize_Redraw()

    End Sub


    Private Sub TabPage2_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs)

    End Sub


    Private Sub TabControl1_SelectedIndexChanged _
               (ByVal sender As System.Object, _
                ByVal e As System.EventArgs) _
                Handles TabControl1.SelectedIndexChanged

        ' Mono raises this while Load adds the first tab, before the arrays exist.
        If ICalcDimFlg Is Nothing Then Exit Sub
        ' SelAts.Item is 1-based, so tab index 0 selects table 1.
        Selat = SelAts.Item(TabControl1.SelectedIndex + 1)
        Call LoadCalcs()

    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnCancel.Click

        Me.Close()

    End Sub


    Private Sub btnOk_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles btnOk.Click

        ' Each table's IDimNumber is used as its flag index, so only tables whose tab was shown
        ' get PutCalcs.
        For Each et In SelAts.colEleTabs
            If ICalcDimFlg(et.IDimNumber) = 1 Then
                et.PutCalcs(False)
            End If
        Next
        Me.Close()

    End Sub


    Private Sub btnAdd_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) _
                             Handles btnAdd.Click

        Dim frm As New frmCalcDef(Me, Selat, SelAts)

        frm.ICalcDim = TabControl1.SelectedIndex + 1
        frm.ShowDialog()
        ' Runs once the modal dialog closes, whichever way it was closed.
        Selat.PutCalcs(True)

    End Sub


    Private Sub btnChange_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnChange.Click

        Dim I As Integer = 0


        ' GetCalcIndex returns the 0-based list index, and the list follows Calcs order; for
        ' example, row index 2 edits Calcs(3).
        If GetCalcIndex(I) = True Then
            Dim frm As New frmCalcDef(Me, Selat, SelAts)

            frm.ICalcDim = TabControl1.SelectedIndex + 1
            Call frm.EditCalc(Selat.Calcs(I + 1), I + 1)
            frm.ShowDialog()
            Selat.PutCalcs(False)
        End If

    End Sub


    Private Sub btnDelete_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnDelete.Click

        Dim I As Integer
        Dim ICalc As Integer
        Dim ICalcSort As Integer
        Dim Calc As MDA.clsCalculation
        Dim ICalcID As Integer
        Dim ICalcPos As Integer
        Dim IDel As Integer
        Dim I1, I2 As Integer
        Dim et As clsMDAEleTab

        If GetCalcIndex(I) Then
            ' ICalcSort is the position among all elements, with calculations after the
            ' NElmtNonCalc ordinary ones; for example, 10 ordinary elements and the second
            ' calculation give ICalcSort 12.
            ICalc = I + 1
            ICalcSort = Selat.NElmtNonCalc + ICalc
            Calc = Selat.Calcs(ICalc)
            ' These types keep derived data reached through the table's connection, so it is
            ' cleared before the calculation leaves the collection.
            If Calc.IType = CalcType.Aggregation Or _
                    Calc.IType = CalcType.Subtraction Or _
                    Calc.IType = CalcType.SumAtributeCombos Then
                Calc.ClearOut(Selat.cnn)
            End If
            Selat.Calcs.Remove(ICalc)
            If ICalcSort <= Selat.NElmt Then
                ICalcID = Selat.FindCalcIDPos(ICalcSort)
                ' If the deleted element is itself selected, its selection entry is removed before
                ' the ids are shifted.
                If Selat.IseF(ICalcID) Then
                    For IDel = 1 To Selat.Nse
                        If Selat.Ise(IDel) = ICalcID Then
                            Call Selat.RemSel(IDel)
                            Exit For
                        End If
                    Next
                End If
                ' The shift takes two passes. Done in one pass, a later clear could wipe a flag
                ' just set: with selections 14 then 13 and 12 deleted, moving 13 to 12 would clear
                ' the flag that moving 14 to 13 had set.
                For IDel = 1 To Selat.Nse
                    If Selat.Ise(IDel) > ICalcID Then
                        et = Selat
                        Selat.IseF(Selat.Ise(IDel)) = False
                        et.Ise(IDel) = Selat.Ise(IDel) - 1
                    End If
                Next
                For IDel = 1 To Selat.Nse
                    If Selat.Ise(IDel) >= ICalcID Then Selat.IseF(Selat.Ise(IDel)) = True
                Next
            End If
            ' On the measure dimension, later calculations' Value fields are read as element
            ' positions. Each position at or above ICalcSort drops by one, so Value1 "15" becomes
            ' "14" when ICalcSort is 12.
            If Selat.IDimNumber = SelAts.IMeasDim Then
                ' Starting at ICalc covers the calculations that followed the deleted one and have
                ' now moved down one place.
                For I = ICalc To Selat.Calcs.Count
                    Calc = Selat.Calcs(I)
                    If Calc.IType = CalcType.Share Or _
                       Calc.IType = CalcType.PercentDifference Or _
                       Calc.IType = CalcType.PercentDifferencePerviousPeriod Or _
                       Calc.IType = CalcType.AccumAnElement Then
                        I1 = ValInt(Calc.Value1)
                        If I1 >= ICalcSort Then Calc.Value1 = (I1 - 1).ToString
                    ElseIf Calc.IType = CalcType.Multilply Or _
                           Calc.IType = CalcType.Division Then
                        I1 = ValInt(Calc.Value2)
                        If I1 >= ICalcSort Then Calc.Value2 = (I1 - 1).ToString
                        I1 = ValInt(Calc.Value3)
                        If I1 >= ICalcSort Then Calc.Value3 = (I1 - 1).ToString
                    End If
                Next
            End If
            Selat.PutCalcs(False)

            ' After saving, aggregation, subtraction and attribute-combo calculations from the
            ' deleted position onward rebuild their lists from their stored definitions against
            ' the updated table.
            For I = ICalc To Selat.Calcs.Count
                Calc = Selat.Calcs(I)
                If Calc.IType = CalcType.Aggregation Then
                    Call Calc.GetAggElements(Selat, Calc.Value1.Trim, Calc.List)
                ElseIf Calc.IType = CalcType.Subtraction Then
                    Call Calc.GetAggElements(Selat, Calc.Value1.Trim, Calc.List)
                    Call Calc.GetAggElements(Selat, Calc.Value2.Trim, Calc.List2)
                ElseIf Calc.IType = CalcType.SumAtributeCombos Then
                    Call Calc.GetAtrComboValues(Selat.cnn, Calc.Value1.Trim, Calc.List)
                    Call Calc.GetAtrComboValues(Selat.cnn, Calc.Value2.Trim, Calc.List2)
                End If
            Next

            Call LoadCalcs()

        End If

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btnHelp.Click

        ' The help file comes from the current table, so it depends on the selected tab.
        HP.HelpNamespace = Selat.Helpfile
        Windows.Forms.Help.ShowHelp(Me, HP.HelpNamespace, HelpNavigator.KeywordIndex, "Calculations")
    End Sub

    Public Sub LoadCalcs()
        Dim Calc As MDA.clsCalculation

        ' Marks the current tab so that btnOk_Click will save it.
        ICalcDimFlg(TabControl1.SelectedIndex + 1) = 1
        Me.Text = Sing(Selat.Desc) & " Calculations"
        Me.lbCalcs.Items.Clear()
        If Selat.Calcs.Count > 0 Then
            ' Rows are added in collection order, so list index i maps to Calcs(i + 1).
            For Each Calc In Selat.Calcs
                Me.lbCalcs.Items.Add(Calc.Title)
            Next
        End If

    End Sub

    Public Sub Resize_Redraw()
        Dim H As Integer = 0

        TabControl1.SetBounds(Me.ClientRectangle.Left, _
                              Me.ClientRectangle.Top, _
                              Me.ClientRectangle.Width, _
                              Me.ClientRectangle.Height)
        If TabControl1.Controls.Count > 0 Then
            ' The group box starts two tab-header heights down and is brought to front, so one box
            ' overlays whichever page is shown; GetTabRect(0) needs a tab, hence the guard.
            H = TabControl1.GetTabRect(0).Height * 2
            GroupBox1.SetBounds(0, _
                                H, _
                                TabControl1.Width, _
                                TabControl1.Height - H)
            GroupBox1.BringToFront()
        End If

    End Sub


    Public Function GetCalcIndex(ByRef Index As Integer) As Boolean
        Dim bOK As Boolean = False

        ' A single row is selected automatically; with no rows, or several rows and none selected,
        ' a message is shown and False returned.
        If Me.lbCalcs.Items.Count <= 0 Then
            MessageBox.Show("No Calculations are currently Defined.", _
                            "No Calculations Defined")
        ElseIf Me.lbCalcs.Items.Count = 1 Then
            Me.lbCalcs.SelectedIndex = 0
            bOK = True
        Else
            If Me.lbCalcs.SelectedIndex < 0 Then
                MessageBox.Show("No Calculation is currently Selected.", _
                                "No Calculation Selected")
            Else
                bOK = True
            End If
        End If
        ' Index is always written and is -1 when nothing is selected, so callers check the result
        ' before using it.
        Index = Me.lbCalcs.SelectedIndex
        Return (bOK)

    End Function

End Class

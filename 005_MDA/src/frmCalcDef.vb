' Defines or edits one calculation for the element table Selat, where each tab of TabControl1
' stands for one calculation type through its Tag, and that tab's controls fill the type-specific
' fields of the working object Calc. The constructor stores the caller's objects. EditCalc, if
' called before the form loads, switches to edit mode and copies an existing calculation in. Load
' builds every drop-down through SetupCalcTypeMenus and then either restores the controls with
' DisplayCalc or proposes a title with CreateCalcTitle. Each later selection change asks
' CreateCalcTitle for a fresh, non-clashing title until the user types into txtTitle. OK writes
' control values into Calc.Value1 to Value4 or into its lists (list-based types are stored under
' new GUID keys), adds or replaces the entry in Selat.Calcs, closes the form and has frmCalc
' reload its list.
#Region " Imports"
Imports System.Data.OleDb
Imports ADODB
Imports Microsoft.VisualBasic
Imports GenSubs.GSubs
Imports GenSubs.GSubs.SortUtilities
Imports System.Drawing.Printing
Imports System.Linq
#End Region

''' <summary>
''' ICalcDim is read here but never assigned in this class. It is compared with Selats.IMeasDim in
''' SetupCalcTypeMenus and used to skip a dimension on the accumulate tab, so it has to be set from
''' outside before the form loads.
''' </summary>
Public Class frmCalcDef
#Region " Global Variables "
    '
    '---------------------------------
    '  Calc Form Global Variables
    '----------------------------------

    Public fCalc As frmCalc
    '
    Public bInitialized As Boolean = False
    ''' <summary>
    ''' True while CreateSumAtributeCalc or CreateSumAtributeComboCalc is generating several
    ''' calculations. While it is set, value-combo changes do not rebuild the title, because those
    ''' routines set combo text themselves as they go.
    ''' </summary>
    Public bMultTitles As Boolean = False
    '
    Public Selat As clsMDAEleTab
    ''' <summary>
    ''' Selat is the table the calculation belongs to. Selats is the set of all dimension tables,
    ''' used to fill the dimension and measure lists on the Share, percent-difference, multiply and
    ''' divide tabs.
    ''' </summary>
    Public Selats As clsMDAEleTabs
    '
    Public Calc As New clsCalculation
    ''' <summary>
    ''' Holds the definition as it was before editing. When its type keeps lists in the database,
    ''' btnOk_Click clears its stored rows before new rows are written under new keys.
    ''' </summary>
    Public OriginalCalc As clsCalculation
    Public bEditCalc As Boolean = False
    ''' <summary>
    ''' 1-based position of this calculation among Selat's calculations. Its element position is
    ''' NElmtNonCalc + ICalcIndex; IsTitleOk, CreateEletab and SetupCalcTypeMenus all rely on that
    ''' offset.
    ''' </summary>
    Public ICalcIndex As Integer
    Public ICalcDim As Integer

    ''' <summary>
    ''' Set by any keystroke in txtTitle. From then on CreateCalcTitle leaves the user's title
    ''' alone.
    ''' </summary>
    Public bTitleEntered As Boolean = False

    ''' <summary>
    ''' Attribute field of the cmbAtr selection. cmbAtr lists fields from index 3 upward, so the
    ''' field number is SelectedIndex + 3.
    ''' </summary>
    Public IAtrFld As Integer
    '
    Public SumAtributeCombos(5) As String
    '
    Public NSumAtributeCombos As Integer
    '
#End Region

#Region " Form Load and Initialization Routines "
    ''' <summary>
    ''' bInitialized becomes true only after InitializeComponent and the three assignments. The text
    ''' and value handlers check it, so changes raised while the designer builds the controls do not
    ''' call CreateCalcTitle before Selat exists.
    ''' </summary>
    Public Sub New(ByVal fCalcI As frmCalc, ByVal SelatI As clsMDAEleTab, ByVal SelatsI As clsMDAEleTabs)
        '
        MyBase.New()
        InitializeComponent()
        fCalc = fCalcI
        Selat = SelatI
        Selats = SelatsI

        bInitialized = True
    End Sub
    '
    Private Sub frmCalcDef_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        If bEditCalc = False Then
            ' A new calculation takes the next free position, one past the current count.
            ICalcIndex = Selat.Calcs.Count + 1
            Me.Text = "Add New " & Sing(Selat.Desc) & " Calculation "
        End If
        '
        ' Setup drop down menus
        '
        SetupCalcTypeMenus()
        '
        If bEditCalc Then
            ' Selects the tab for Calc.IType and loads that tab's controls from the stored values.
            DisplayCalc()
        Else
            ' For a new calculation, the tab shown first decides the type; the Tag holds the
            ' CalcType number.
            Calc.IType = TabControl1.SelectedTab.Tag
            CreateCalcTitle()
        End If
        '
    End Sub
#End Region

#Region " Set Calc Form Menus and Create initial Calc Title "
    ''' <summary>
    ''' Switching tabs changes the working calculation's type and proposes a title for it.
    ''' DisplayCalc then refills the new tab from whatever Calc already holds.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        '
        Calc.IType = TabControl1.SelectedTab.Tag
        '
        CreateCalcTitle()
        '
        DisplayCalc()
        '
    End Sub
    '
    Private Sub cmbAtr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAtr.SelectedIndexChanged
        '
        IAtrFld = cmbAtr.SelectedIndex + 3
        '
        cmbValue.Items.Clear()
        '
        For J As Integer = 1 To Selat.NAtVal(IAtrFld)
            ' Attribute values are 1-based per field, so combo index 0 holds value 1.
            cmbValue.Items.Add(Selat.AtVal(J, IAtrFld))
        Next J
        ' The special entries sit after the real values, so any index at or above NAtVal marks a
        ' special choice. Example: with 3 values, indexes 0 to 2 are values, 3 is "All
        ' Base_Elements" and 4 is the per-value option. btnOk_Click and CreateCalcTitle test the
        ' index first and then the text prefix.
        cmbValue.Items.Add("All Base_Elements")
        ' The per-value option creates several calculations, so it is offered only when adding.
        If bEditCalc = False Then cmbValue.Items.Add("Create a Calculation for each Value (except null)")
        ' Moving from -1 to 0 after Clear raises cmbValue_SelectedIndexChanged, which also builds
        ' a title.
        cmbValue.SelectedIndex = 0
        '
        CreateCalcTitle()
        '
    End Sub
    '
    Private Sub cmbValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbValue.SelectedIndexChanged, cmbValue1.SelectedIndexChanged, cmbValue2.SelectedIndexChanged, cmbValue3.SelectedIndexChanged, cmbValue4.SelectedIndexChanged, cmbValue5.SelectedIndexChanged
        '
        If bMultTitles Then
        Else
            ' Shared by the single-attribute combo and the five combo slots. It is muted while
            ' bMultTitles is set, because the generators assign combo text in a loop.
            CreateCalcTitle()
        End If
        '
    End Sub
    '
    Private Sub txtTitle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTitle.KeyPress
        '
        bTitleEntered = True
        '
    End Sub
#End Region

#Region " Button Click and Return Value Routines "
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        '
        Close()     'ends the modal dialog first (Mono re-enables frmCalc only then)
        ' The form is not used again after cancelling.
        Dispose()
        '
    End Sub
    '
    Private Function IsTitleOk(ByRef Title As String, ByRef IProblem As Integer) As Boolean
        '
        Dim L As Boolean = True
        '
        IProblem = 0
        '
        Title = Title.Trim
        '
        If Title.Length > 40 Then
            ' Code 2 means the title is over the 40-character limit; this is checked before
            ' uniqueness. Title is ByRef and trimmed, so the caller's variable or property gets
            ' the trimmed text back.
            IProblem = 2
            Return False
        End If
        '
        ' Check that this title hasn't already been used by an element
        '
        For I1 As Integer = 1 To Selat.NElmt
            ' Every element is checked, calculated ones included. When adding, any match is a
            ' clash. When editing, a match among base elements is a clash, and a match among
            ' calculations is allowed only at this calculation's own position. Example:
            ' NElmtNonCalc 10 and ICalcIndex 2 means element 12 may keep its own title.
            If Selat.IDFullTitle(I1).Trim = Title Then
                If bEditCalc = False Then
                    L = False
                Else
                    If I1 <= Selat.NElmtNonCalc Then
                        L = False
                    Else
                        If I1 - Selat.NElmtNonCalc <> ICalcIndex Then
                            L = False
                        End If
                    End If
                End If
                '
                If L = False Then
                    ' Code 1 means the title is already used; the first clash ends the scan.
                    IProblem = 1
                    Exit For
                End If
            End If
        Next I1
        '
        Return L
        '
    End Function
    '
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        '
        '-----------------------------------------------------------
        '   Return calculation, add if new, edit if modified
        '-----------------------------------------------------------
        '
        Dim L As Boolean = True
        '
        Dim IProblem As Integer
        ' txtTitle.Text is passed ByRef, so VB copies the trimmed title back into the text box
        ' before Calc.Title is taken from it.
        If IsTitleOk(txtTitle.Text, IProblem) = False Then
            If IProblem = 1 Then
                MessageBox.Show("The Calculation Title '" & txtTitle.Text & "' is already being used by a different " & Sing(Selat.Desc) & ".", "Title already used.")
            Else
                MessageBox.Show("Maximum Title length of 40 characters exceeded.", "Maximum Title Length Exceeded.")
            End If
            ' The form stays open so the user can correct the title.
            Exit Sub
        End If
        '
        If Not OriginalCalc Is Nothing AndAlso _
          (OriginalCalc.IType = CalcType.Aggregation Or _
           OriginalCalc.IType = CalcType.Subtraction Or _
           OriginalCalc.IType = CalcType.SumAtributeCombos) Then
            ' Removes the rows stored under the old list keys. New keys are generated below, so
            ' without this the old rows would stay behind. Other types keep everything in the
            ' Value fields.
            OriginalCalc.ClearOut(Selat.cnn)
        End If
        '
        Calc.Title = txtTitle.Text
        '
        Select Case Calc.IType
            '
            Case CalcType.Aggregation
                ' Every save writes the chosen element IDs under a new GUID, and Value1 carries
                ' that key.
                Calc.Value1 = System.Guid.NewGuid.ToString
                Calc.PutAggElements(Selat, Calc.Value1.Trim, Calc.List)
                '
            Case CalcType.Subtraction
                ' Subtraction keeps two lists under separate keys: List holds the elements added
                ' and List2 the elements subtracted.
                Calc.Value1 = System.Guid.NewGuid.ToString
                Calc.PutAggElements(Selat, Calc.Value1.Trim, Calc.List)
                Calc.Value2 = System.Guid.NewGuid.ToString
                Calc.PutAggElements(Selat, Calc.Value2.Trim, Calc.List2)
                '
            Case CalcType.SumAtribute
                Calc.List.Clear()
                ' An index below NAtVal is a real value, so the attribute name and value text are
                ' stored directly.
                If cmbValue.SelectedIndex < Selat.NAtVal(IAtrFld) Then
                    '
                    Calc.Value1 = cmbAtr.Text
                    Calc.Value2 = cmbValue.Text
                    '
                ElseIf cmbValue.Text.StartsWith("All") Then
                    '
                    Calc.Value1 = "MDA_Element_Type"
                    ' The "All" choice stores a fixed field and value pair in place of the chosen
                    ' attribute.
                    Calc.Value2 = "Base_Element"
                    '
                ElseIf cmbValue.Text.StartsWith("Create") Then
                    '
                    CreateSumAtributeCalc()
                    bMultTitles = False
                    L = False
                    '
                End If
                '
            Case CalcType.SumAtributeCombos
                ' The combo generator clears and fills its own lists and saves each result, so L
                ' is cleared here too.
                Calc.List3.Clear()
                CreateSumAtributeComboCalc()
                bMultTitles = False
                L = False
                '
            Case CalcType.Share
                ' Positions are stored as 1-based combo indexes; DisplayCalc reverses this with "-
                ' 1".
                Calc.Value1 = cmbMeasure.SelectedIndex + 1
                Calc.Value2 = cmbDim.SelectedIndex + 1
                Calc.Value3 = cmbBaseElement.SelectedIndex + 1
                '
            Case CalcType.PercentDifference
                Calc.Value1 = cmbPDMeasure.SelectedIndex + 1
                Calc.Value2 = cmbPDDim.SelectedIndex + 1
                Calc.Value3 = cmbPDBaseElement.SelectedIndex + 1
                '
            Case CalcType.PercentDifferencePerviousPeriod
                Calc.Value1 = cmbPDPPMeasure.SelectedIndex + 1
                Calc.Value2 = cmbPDPPDim.SelectedIndex + 1
                ' Number of periods back, taken from the up-down control.
                Calc.Value3 = nudPDPPNumPeriodsPrevious.Value
                '
            Case CalcType.AccumAnElement
                Calc.Value1 = cmbAccumElement.SelectedIndex + 1
                Dim IDimSel As Integer = cmbAccumDim.SelectedIndex + 1
                ' cmbAccumDim leaves out the table whose Desc equals Selat's, so picks at or after
                ' ICalcDim move up by one to give the real dimension number. Example: with
                ' ICalcDim 2, the second item (2) is stored as 3.
                If IDimSel >= ICalcDim Then IDimSel += 1
                Calc.Value2 = IDimSel.ToString
                '
            Case CalcType.Multilply
                Calc.Value1 = cmbMultiplyDim.SelectedIndex + 1
                Calc.Value2 = cmbMultiplyEleFactor1.SelectedIndex + 1
                Calc.Value3 = cmbMultiplyEleFactor2.SelectedIndex + 1
                ' The constant factor is kept as the text the user typed.
                Calc.Value4 = txtMultiplyConstFactor3.Text
                '
            Case CalcType.Division
                Calc.Value1 = cmbDivisionDim.SelectedIndex + 1
                Calc.Value2 = cmbDividend.SelectedIndex + 1
                Calc.Value3 = cmbDivisor.SelectedIndex + 1
                ' Same layout as Multiply: dimension, dividend, divisor, then the constant text.
                Calc.Value4 = txtDivisionConstFactor3.Text
                '
        End Select
        '
        If L Then CalcSaveAdd()
        '
        Close()
        '
        fCalc.LoadCalcs()
        '
    End Sub
    '
    Private Sub CalcSaveAdd()
        '
        If bEditCalc Then
            ' Edit mode copies the working calculation onto the existing entry at ICalcIndex, so
            ' the collection keeps the same object.
            Calc.bEdited = True
            Calc.CopyTo(Selat.Calcs.Item(ICalcIndex))
        Else
            Calc.bAdded = True
            ' The generators replace Calc with a new instance before each call here, so each added
            ' entry is a separate object.
            Selat.Calcs.Add(Calc)
        End If
        '
    End Sub
    '
    Private Sub CreateSumAtributeCalc()
        '
        Dim IAtr As Integer = cmbAtr.SelectedIndex + 3
        ' Field number worked out the same way as IAtrFld: combo index plus 3.
        Dim IAtrVal As Integer
        '
        bMultTitles = True
        '
        For IAtrVal = 1 To Selat.NAtVal(IAtr)
            ' Values whose text is "null", in any letter case, get no calculation.
            If Selat.AtVal(IAtrVal, IAtr).ToLower <> "null" Then
                '
                Calc = New clsCalculation
                '
                Calc.IType = CalcType.SumAtribute
                Calc.Value1 = cmbAtr.Text
                Calc.Value2 = Selat.AtVal(IAtrVal, IAtr)
                ' Example title: "Total Region: West". MakeUniqueTitle then loops on Calc.Title,
                ' adding a counter until IsTitleOk accepts it.
                Calc.Title = "Total " & Calc.Value1 & ": " & Calc.Value2
                '
                MakeUniqueTitle(Calc.Title)
                '
                CalcSaveAdd()
                '
            End If
        Next IAtrVal
        '
    End Sub
    '
    Private Sub CreateSumAtributeComboCalc()
        '
        Dim cmb As ComboBox = Nothing
        ' Slot index, label and combo for each of the NSumAtributeCombos attribute slots, filled
        ' in by GetAtrComboLabelIndex.
        Dim IAtrCmb As Integer
        Dim ICmb_ItemIndex As Integer
        Dim lbl As Label = Nothing
        '
        Calc.IType = CalcType.SumAtributeCombos
        ' When called recursively, Calc is a new instance; clearing keeps the lists for the
        ' template object clean too.
        Calc.List.Clear()
        Calc.List2.Clear()
        Calc.Title = "Total "
        '
        For ICmb As Integer = 1 To NSumAtributeCombos
            '
            GetAtrComboLabelIndex(ICmb, lbl, cmb, IAtrCmb)
            '
            If cmb.Text.StartsWith("Create") Then
                ' A slot set to "Create" makes every real, non-null value of that slot the current
                ' text in turn, and runs this routine again on a new Calc. Each run rebuilds the
                ' lists from the current text of all slots, so several "Create" slots give every
                ' combination. Example: slot 1 Create over x and y, slot 2 fixed z gives "Total x
                ' z" and "Total y z".
                bMultTitles = True
                ' Stops before the last item, the "Create" entry that SetAtrCombo appends in add
                ' mode.
                For ICmb_ItemIndex = 0 To cmb.Items.Count - 2
                    ' Setting Text selects the matching item and raises the value handler;
                    ' bMultTitles keeps that handler from rebuilding the title.
                    cmb.Text = cmb.Items(ICmb_ItemIndex).ToString
                    If cmb.Items(ICmb_ItemIndex).ToString.ToLower <> "null" Then
                        Calc = New clsCalculation
                        CreateSumAtributeComboCalc()
                    End If
                Next ICmb_ItemIndex
                ' Puts the slot back on "Create" so an outer level's next pass expands it again.
                ' Return skips saving this level's Calc, since each combination was saved by the
                ' deeper call.
                cmb.SelectedIndex = cmb.Items.Count - 1
                Return
            Else
                ' The lists run in parallel: List(i) is the attribute name and List2(i) its chosen
                ' value.
                Calc.List.Add(SumAtributeCombos(ICmb))
                Calc.List2.Add(cmb.Text)
                Calc.Title = Calc.Title & " " & cmb.Text
            End If
        Next ICmb
        '
        MakeUniqueTitle(Calc.Title)
        '
        Calc.Value1 = System.Guid.NewGuid.ToString
        ' Names and values are stored under two new GUID keys held in Value1 and Value2, and then
        ' the calculation is saved.
        Calc.PutAtrComboValues(Selat.cnn, Calc.Value1.Trim, Calc.List)
        Calc.Value2 = System.Guid.NewGuid.ToString
        Calc.PutAtrComboValues(Selat.cnn, Calc.Value2.Trim, Calc.List2)
        CalcSaveAdd()
        '
    End Sub
    ''' <summary>
    ''' Opens a selection grid of eligible elements with the current List preselected in order. If
    ''' the user accepts, List is replaced with the chosen element IDs and the tab is redrawn.
    ''' </summary>
    Private Sub bAddSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bAddSelect.Click
        '
        Dim SelEleData As clsMDAEleTab = Nothing
        ' Builds the grid from the database rows for this table; see CreateEletab.
        CreateEletab(SelEleData)
        '
        SelEleData.OverRideHeading = "Select " & Plrl(Selat.Desc) & " to Aggregate for " & txtTitle.Text
        '
        For I1 As Integer = 1 To Calc.List.Count
            Dim ID As Integer = Calc.List(I1 - 1)
            ' List holds element IDs. FindCalcIDPos turns each ID into a grid row, and passing I1
            ' keeps the earlier selection order.
            SelEleData.AddSel(SelEleData.FindCalcIDPos(ID), I1)
        Next I1
        SelEleData.Present(1)
        '
        If SelEleData.ICancel = 0 Then
            ' ICancel of 0 means the user accepted the selection.
            Calc.List.Clear()
            For I1 As Integer = 1 To SelEleData.Nse
                ' Ise gives the grid row of the I1-th pick, and ID maps that row back to an
                ' element ID.
                Dim ID As Integer = SelEleData.Ise(I1)
                Calc.List.Add(SelEleData.ID(ID))
            Next I1
            '
            DisplayCalc()
        End If
        '
    End Sub
    '
    Private Sub bSutractAddSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSutractAddSelect.Click
        '
        Dim SelEleData As clsMDAEleTab = Nothing
        ' Same flow as bAddSelect_Click, feeding the "add" list of the Subtraction tab.
        CreateEletab(SelEleData)
        '
        SelEleData.OverRideHeading = "Select " & Plrl(Selat.Desc) & " to Aggregate for " & txtTitle.Text
        '
        For I1 As Integer = 1 To Calc.List.Count
            Dim ID As Integer = Calc.List(I1 - 1)
            SelEleData.AddSel(SelEleData.FindCalcIDPos(ID), I1)
        Next I1
        SelEleData.Present(1)
        '
        If SelEleData.ICancel = 0 Then
            Calc.List.Clear()
            For I1 As Integer = 1 To SelEleData.Nse
                Dim ID As Integer = SelEleData.Ise(I1)
                Calc.List.Add(SelEleData.ID(ID))
            Next I1
            '
            DisplayCalc()
        End If
        '
    End Sub
    '
    Private Sub bSubractSubtractSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSubractSubtractSelect.Click
        '
        Dim SelEleData As clsMDAEleTab = Nothing
        ' Same flow again, but reading and writing List2, the elements to subtract.
        CreateEletab(SelEleData)
        '
        SelEleData.OverRideHeading = "Select " & Plrl(Selat.Desc) & " to Subtract for " & txtTitle.Text
        '
        For I1 As Integer = 1 To Calc.List2.Count
            Dim ID As Integer = Calc.List2(I1 - 1)
            SelEleData.AddSel(SelEleData.FindCalcIDPos(ID), I1)
        Next I1
        SelEleData.Present(1)
        '
        If SelEleData.ICancel = 0 Then
            Calc.List2.Clear()
            For I1 As Integer = 1 To SelEleData.Nse
                Dim ID As Integer = SelEleData.Ise(I1)
                Calc.List2.Add(SelEleData.ID(ID))
            Next I1
            '
            DisplayCalc()
        End If
        '
    End Sub
    '
    Private Sub cmbDim_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbDim.SelectedIndexChanged
        ' The base-element list depends on the chosen dimension, so it is reloaded; the reload
        ' also rebuilds the title.
        LoadShareBaseElements()
    End Sub
    '
    Private Sub cmbBaseElement_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbBaseElement.SelectedIndexChanged, cmbMeasure.SelectedIndexChanged, cmbPDMeasure.SelectedIndexChanged, cmbPDBaseElement.SelectedIndexChanged
        ' One handler for the Share and percent-difference pickers whose change only affects the
        ' title.
        CreateCalcTitle()
    End Sub
    '
    Private Sub cmbPDDim_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbPDDim.SelectedIndexChanged
        ' Reloads base elements from the table of the chosen percent-difference dimension.
        LoadPDBaseElements()
    End Sub
    '
    Private Sub cmbAccumDim_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbAccumDim.SelectedIndexChanged
        '
        CreateCalcTitle()
        '
    End Sub
    '
    Private Sub cmbAccumElement_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbAccumElement.SelectedIndexChanged
        '
        CreateCalcTitle()
        '
    End Sub
    '
    Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click

        HP.HelpNamespace = Selat.Helpfile
        ' Opens the keyword index of Selat's help file at the entry for calculation types.
        Windows.Forms.Help.ShowHelp(Me, HP.HelpNamespace, HelpNavigator.KeywordIndex, "Calculation Types")

    End Sub
    '
    Private Sub cmbPDPPMeasure_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbPDPPMeasure.SelectedIndexChanged
        CreateCalcTitle()
    End Sub
    '
    Private Sub cmbPDPPDim_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbPDPPDim.SelectedIndexChanged
        CreateCalcTitle()
    End Sub
    '
    Private Sub nudPDPPNumPeriodsPrevious_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudPDPPNumPeriodsPrevious.ValueChanged
        ' Skips changes raised while the designer sets the initial value, before Selat is
        ' assigned.
        If bInitialized = True Then
            CreateCalcTitle()
        End If
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the box changes, so a CurrentValue of Checked means the user is
    ''' unchecking. That removes the attribute from the slots; otherwise SelectAttribute adds it.
    ''' </summary>
    Private Sub clbAttributes_ItemCheck(sender As System.Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles clbAttributes.ItemCheck
        '
        Dim AtrSelected As String = clbAttributes.Items(e.Index)
        '
        If e.CurrentValue = CheckState.Checked Then
            '
            For I As Integer = 1 To NSumAtributeCombos
                ' Later slots move up one place to fill the gap. Example: slots A, B, C with B
                ' unchecked become A, C, and slot 3 is cleared and the count drops to 2.
                If SumAtributeCombos(I) = AtrSelected Then
                    '
                    For J As Integer = I To NSumAtributeCombos - 1
                        ' Slot J takes both the attribute and the current value text of slot J+1,
                        ' so each value stays with its attribute.
                        SetAtrCombo(J, SumAtributeCombos(J + 1), GetAtrValue(J + 1))
                        SumAtributeCombos(J) = SumAtributeCombos(J + 1)
                    Next J
                    '
                    ClearAtrCombo(NSumAtributeCombos)
                    ' The last slot is now a duplicate of the one before it, so it is emptied.
                    SumAtributeCombos(NSumAtributeCombos) = ""
                    NSumAtributeCombos -= 1
                    '
                End If
            Next I
            '
            CreateCalcTitle()
            '
        Else
            '
            SelectAttribute(AtrSelected)
            '
        End If
        '
    End Sub

    ''' <summary>
    ''' Multiply factor pickers only change the title.
    ''' </summary>
    Private Sub cmbMultiplyEleFactor2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMultiplyEleFactor2.SelectedIndexChanged
        CreateCalcTitle()
    End Sub

    Private Sub cmbMultiplyEleFactor1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMultiplyEleFactor1.SelectedIndexChanged
        CreateCalcTitle()
    End Sub

    ''' <summary>
    ''' Skips text changes raised inside InitializeComponent, before Selat is assigned.
    ''' </summary>
    Private Sub txtMultiplyConstFactor3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMultiplyConstFactor3.TextChanged
        If bInitialized Then CreateCalcTitle()
    End Sub

    Private Sub cmbDividend_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbDividend.SelectedIndexChanged
        ' Dividend and divisor pickers only change the title.
        CreateCalcTitle()
    End Sub

    Private Sub cmbDivisor_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbDivisor.SelectedIndexChanged
        CreateCalcTitle()
    End Sub

    Private Sub txtDivisionConstFactor3_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDivisionConstFactor3.TextChanged
        ' Same start-up guard as the multiply constant.
        If bInitialized Then CreateCalcTitle()
    End Sub

#End Region

#Region " Other Subroutines "
    ''' <summary>
    ''' Counts existing calculations of one type; CreateCalcTitle uses it to number default titles
    ''' such as "Aggregation 3".
    ''' </summary>
    Public Function CountCalcType(ByVal ICalType As CalcType) As Integer

        Dim ICount As Integer
        Dim ECalc As clsCalculation
        '
        For Each ECalc In Selat.Calcs
            If ECalc.IType = ICalType Then ICount += 1
        Next ECalc
        Return ICount
    End Function
    ''' <summary>
    ''' Must run before the form loads, because Load tests bEditCalc to decide between restoring and
    ''' proposing a title. Calc gets its own copy, so the stored entry changes only when OK calls
    ''' CalcSaveAdd.
    ''' </summary>
    Public Sub EditCalc(ByVal ECalcI As clsCalculation, ByVal IECalcIndexI As Integer)
        '
        bEditCalc = True
        ICalcIndex = IECalcIndexI
        '
        ECalcI.CopyTo(Calc)
        ' Keeps the pre-edit definition so btnOk_Click can clear the database rows of its lists.
        ECalcI.CopyTo(OriginalCalc)
        Me.Text = "Edit " & Sing(Selat.Desc) & " Calculation: " & ECalcI.Title
        '
    End Sub
    '
    Public Sub CreateCalcTitle()
        '
        Dim ICount As Integer = 0
        ' ICount is the attempt number: the first attempt has no suffix and later ones append
        ' ICount. J doubles as the problem code from IsTitleOk and as a throwaway field index.
        Dim IAtrValue1 As Integer = 0
        Dim J As Integer
        Dim lbl As Label = Nothing
        Dim cmb As ComboBox = Nothing
        Dim IAtrCmb As Integer
        ' Set when any combo slot is in "Create" mode; the title box is then disabled because each
        ' generated calculation is titled separately.
        Dim dI1 As Boolean = False
        '
        If bTitleEntered = False Then
            '
            Do
                ' Each pass builds a candidate for the current type; the loop ends once IsTitleOk
                ' accepts the text now in txtTitle. Example: with two aggregations, attempt 1
                ' gives "Aggregation 3"; if that is taken, attempt 2 gives "Aggregation 4".
                ICount += 1
                '
                txtTitle.Enabled = True
                '
                Select Case Calc.IType
                    '                    
                    Case CalcType.Aggregation
                        ' Numbering continues after the existing count of this type, plus the
                        ' attempt number.
                        Calc.Title = "Aggregation " & (CountCalcType(Calc.IType) + ICount).ToString
                    Case CalcType.Subtraction
                        Calc.Title = "Subtraction " & (CountCalcType(Calc.IType) + ICount).ToString
                    Case CalcType.SumAtribute
                        ' Same index split as btnOk_Click: a real value, then the "All" entry,
                        ' then the per-value entry.
                        If cmbValue.SelectedIndex < Selat.NAtVal(IAtrFld) Then
                            If ICount = 1 Then
                                Calc.Title = "Total " & cmbAtr.Text & ": " & cmbValue.Text
                            Else
                                Calc.Title = "Total " & cmbAtr.Text & ": " & cmbValue.Text & " " & ICount.ToString
                            End If
                        Else
                            If cmbValue.Text.StartsWith("All") Then
                                If ICount = 1 Then
                                    Calc.Title = "All " & Plrl(cmbAtr.Text)
                                Else
                                    Calc.Title = "All " & Plrl(cmbAtr.Text) & ICount.ToString
                                End If
                                txtTitle.Text = Calc.Title
                            ElseIf cmbValue.Text.StartsWith("Create") Then
                                If ICount = 1 Then
                                    Calc.Title = "Total " & cmbAtr.Text & ": {for each Value}"
                                Else
                                    Calc.Title = "Total " & cmbAtr.Text & ": {for each Value} " & ICount.ToString
                                End If
                                txtTitle.Text = Calc.Title
                                ' The text shows a pattern, not a real title, since each value's
                                ' calculation gets its own title on OK.
                                txtTitle.Enabled = False
                            End If
                        End If
                    Case CalcType.SumAtributeCombos
                        Calc.Title = "Total "
                        ' Joins each slot's value, or "{all <plural of the slot's attribute>}" for
                        ' a slot in "Create" mode.
                        For IAtrCmb = 1 To NSumAtributeCombos
                            GetAtrComboLabelIndex(IAtrCmb, lbl, cmb, J)
                            If cmb.Text.StartsWith("Create") Then
                                dI1 = True
                                Calc.Title = Calc.Title & "{all " & Plrl(lbl.Text) & "} "
                            Else
                                Calc.Title = Calc.Title & cmb.Text & " "
                            End If
                        Next IAtrCmb
                        If ICount > 1 Then Calc.Title = Calc.Title & ICount.ToString
                        txtTitle.Text = Calc.Title
                        If dI1 Then txtTitle.Enabled = False
                    Case CalcType.Share
                        If ICount = 1 Then
                            Calc.Title = cmbMeasure.Text & " Share of " & cmbBaseElement.Text
                        Else
                            Calc.Title = cmbMeasure.Text & " Share of " & cmbBaseElement.Text & " " & ICount.ToString
                        End If
                    Case CalcType.PercentDifference
                        If ICount = 1 Then
                            Calc.Title = cmbPDMeasure.Text & " % Dif from " & cmbPDBaseElement.Text
                        Else
                            Calc.Title = cmbPDMeasure.Text & " % Dif from " & cmbPDBaseElement.Text & " " & ICount.ToString
                        End If
                    Case CalcType.PercentDifferencePerviousPeriod
                        If ICount = 1 Then
                            Calc.Title = cmbPDPPMeasure.Text & " % Dif from " & nudPDPPNumPeriodsPrevious.Value.ToString & SingPlrl(" Period", CInt(nudPDPPNumPeriodsPrevious.Value)) & " Previous"
                        Else
                            Calc.Title = cmbPDPPMeasure.Text & " % Dif from " & nudPDPPNumPeriodsPrevious.Value.ToString & SingPlrl(" Period", CInt(nudPDPPNumPeriodsPrevious.Value)) & " Previous " & ICount.ToString
                        End If
                    Case CalcType.SumAllSelected
                        If ICount = 1 Then
                            Calc.Title = "Sum Selected " & Selat.Desc
                        Else
                            Calc.Title = "Sum Selected " & Selat.Desc & " " & ICount.ToString
                        End If
                    Case CalcType.AccumAnElement
                        If ICount = 1 Then
                            Calc.Title = "Accum " & cmbAccumElement.Text & " Across " & cmbAccumDim.Text
                        Else
                            Calc.Title = "Accum " & cmbAccumElement.Text & " Across " & cmbAccumDim.Text & " " & ICount.ToString
                        End If
                    Case CalcType.Multilply
                        '
                        Calc.Title = cmbMultiplyEleFactor1.Text
                        ' Factor 2 has an "Unused" entry at index equal to factor 1's item count.
                        ' When it is chosen, the second factor is left out of the title.
                        If cmbMultiplyEleFactor2.SelectedIndex <> cmbMultiplyEleFactor1.Items.Count Then
                            Calc.Title = Calc.Title & " * " & cmbMultiplyEleFactor2.Text
                        End If
                        ' A constant of 1 adds nothing to the title; any other value is shown as a
                        ' further factor.
                        If ValDbl(txtMultiplyConstFactor3.Text) <> 1.0 Then
                            Calc.Title = Calc.Title & " * " & txtMultiplyConstFactor3.Text
                        End If
                        If ICount > 1 Then Calc.Title = Calc.Title & " " & ICount.ToString
                        '
                    Case CalcType.Division
                        '
                        Calc.Title = cmbDividend.Text
                        If cmbDivisor.SelectedIndex <> cmbDividend.Items.Count Then
                            Calc.Title = Calc.Title & " / " & cmbDivisor.Text
                        End If
                        If ValDbl(txtDivisionConstFactor3.Text) <> 1.0 Then
                            ' The division constant is shown as a multiplier.
                            Calc.Title = Calc.Title & " * " & txtDivisionConstFactor3.Text
                        End If
                        If ICount > 1 Then Calc.Title = Calc.Title & " " & ICount.ToString
                        '
                    Case Else
                        ' Types without their own case are numbered from the total number of
                        ' calculations.
                        Calc.Title = "Calculation " & (Selat.Calcs.Count + ICount).ToString
                End Select
                '
                If Calc.Title.Length > 40 Then
                    ' Cut to the 40-character limit. If the cut title clashes, it is cut to 37
                    ' characters and " " plus the attempt number is added. Example: attempt 2 ends
                    ' in " 2".
                    Calc.Title = Calc.Title.Substring(0, 40)
                    ' J receives IsTitleOk's problem code here; its value is not used afterwards.
                    If Not IsTitleOk(Calc.Title, J) Then
                        Calc.Title = Calc.Title.Substring(0, Math.Min(Calc.Title.Length, 37)) & " " & ICount.ToString
                    End If
                End If
                '
                txtTitle.Text = Calc.Title
                '
            Loop While IsTitleOk(txtTitle.Text, J) = False
        End If
        '
    End Sub
    '
    Public Sub DisplayCalc()
        '
        Try
            '
            For Each tb As TabPage In TabControl1.TabPages
                '
                If CInt(tb.Tag) = Calc.IType Then
                    ' The tab whose Tag equals the stored type is brought forward.
                    TabControl1.SelectTab(tb)
                    Exit For
                End If
                '
            Next tb
            '
            txtTitle.Text = Calc.Title
            Dim I As Integer
            ' Loosely typed because the lists hold boxed element IDs.
            Dim IEleKey As Object
            '
            If Calc.IType = CalcType.Aggregation Then
                ' An empty list means the calculation came from storage, so the IDs are read back
                ' under the key held in Value1.
                If Calc.List.Count = 0 Then Calc.GetAggElements(Selat, Calc.Value1.Trim, Calc.List)
                lbAddList.Items.Clear()
                For Each IEleKey In Calc.List
                    Try
                        ' IDs that no longer resolve to an element are left out of the list box by
                        ' the empty Catch.
                        lbAddList.Items.Add(Selat.IDFullTitle(CInt(IEleKey)))
                    Catch
                    End Try
                Next IEleKey
                '
            ElseIf Calc.IType = CalcType.Subtraction Then
                ' Subtraction restores both lists from the keys in Value1 and Value2.
                If Calc.List.Count = 0 Then Calc.GetAggElements(Selat, Calc.Value1.Trim, Calc.List)
                lbSubtractAddList.Items.Clear()
                For Each IEleKey In Calc.List
                    Try
                        lbSubtractAddList.Items.Add(Selat.IDFullTitle(CInt(IEleKey)))
                    Catch
                    End Try
                Next IEleKey
                '
                If Calc.List2.Count = 0 Then Calc.GetAggElements(Selat, Calc.Value2.Trim, Calc.List2)
                lbSubtractSubtractList.Items.Clear()
                For Each IEleKey In Calc.List2
                    Try
                        lbSubtractSubtractList.Items.Add(Selat.IDFullTitle(CInt(IEleKey)))
                    Catch
                    End Try
                Next IEleKey
                '
            ElseIf Calc.IType = CalcType.SumAtribute Then
                ' The attribute is set first because that reloads cmbValue, and only then can the
                ' stored value be found.
                If Calc.Value1.Length > 0 Then
                    Try
                        SetAtr(Calc.Value1)
                        SetValue(Calc.Value2)
                    Catch
                        ' Falls back to the first attribute and value when either can't be
                        ' restored.
                        cmbAtr.SelectedIndex = 0
                        cmbValue.SelectedIndex = 0
                    End Try
                End If
                '
            ElseIf Calc.IType = CalcType.SumAtributeCombos Then
                ' Attribute names and values are read back from the two GUID keys when not already
                ' in memory.
                If Calc.List.Count = 0 Then Calc.GetAtrComboValues(Selat.cnn, Calc.Value1.Trim, Calc.List)
                If Calc.List2.Count = 0 Then Calc.GetAtrComboValues(Selat.cnn, Calc.Value2.Trim, Calc.List2)
                If Calc.List.Count > 0 Then
                    ' The slot array is rebuilt in stored order, slot i+1 from list item i.
                    NSumAtributeCombos = Calc.List.Count
                    For I = 0 To Calc.List.Count - 1
                        SumAtributeCombos(I + 1) = Calc.List.Item(I).ToString()
                        Try
                            SetAtrCombo(I + 1, Calc.List.Item(I).ToString(), Calc.List2.Item(I).ToString())
                        Catch
                            ' A failed slot empties the slot count, so later list entries start
                            ' again from slot 1.
                            NSumAtributeCombos = 0
                            clbAttributes.SelectedItems.Clear()
                        End Try
                        For J As Integer = 0 To clbAttributes.Items.Count - 1
                            If SumAtributeCombos(I + 1) = clbAttributes.Items.Item(J).ToString() Then
                                ' SelectAttribute and the ItemCheck raised by SetItemChecked both
                                ' find the attribute already in a slot, so no slot is added twice.
                                SelectAttribute(SumAtributeCombos(I + 1))
                                clbAttributes.SetItemChecked(J, True)
                            End If
                        Next J
                    Next I
                End If
                '
            ElseIf Calc.IType = CalcType.Share Then
                ' Turns the stored 1-based position back into a combo index.
                cmbMeasure.SelectedIndex = ValIntRange(Calc.Value1, 1, cmbMeasure.Items.Count) - 1
                Dim IDimSel As Integer
                ' An empty Value2 means no dimension was saved, so Selats.IBrnDim is the default.
                If Calc.Value2.Trim.Length = 0 Then
                    IDimSel = Selats.IBrnDim - 1
                Else
                    IDimSel = ValIntRange(Calc.Value2, 1, cmbDim.Items.Count) - 1
                End If
                cmbDim.SelectedIndex = IDimSel
                ' Fills the base elements for that dimension and picks the one from Value3.
                LoadShareBaseElements()
                '
            ElseIf Calc.IType = CalcType.PercentDifference Then
                cmbPDMeasure.SelectedIndex = ValIntRange(Calc.Value1, 1, cmbPDMeasure.Items.Count) - 1
                cmbPDDim.SelectedIndex = ValIntRange(Calc.Value2, 1, cmbPDDim.Items.Count) - 1
                LoadPDBaseElements()
                '
            ElseIf Calc.IType = CalcType.PercentDifferencePerviousPeriod Then
                ' The measure position is restored the same way as on the Share tab.
                cmbPDPPMeasure.SelectedIndex = ValIntRange(Calc.Value1, 1, cmbMeasure.Items.Count) - 1
                Dim IDimSel As Integer
                If Calc.Value2.Trim.Length = 0 Then
                    ' With no saved dimension, Selats.ITimeDim is the default.
                    IDimSel = Selats.ITimeDim - 1
                Else
                    IDimSel = ValIntRange(Calc.Value2, 1, cmbPDPPDim.Items.Count) - 1
                End If
                cmbPDPPDim.SelectedIndex = IDimSel
                ' Number of periods back, limited to the up-down control's maximum.
                nudPDPPNumPeriodsPrevious.Value = ValIntRange(Calc.Value3, 1, CInt(nudPDPPNumPeriodsPrevious.Maximum))
                '
            ElseIf Calc.IType = CalcType.AccumAnElement Then
                cmbAccumElement.SelectedIndex = ValIntRange(Calc.Value1, 1, cmbAccumElement.Items.Count) - 1
                ' Undoes the shift applied in btnOk_Click; the upper bound is count + 1 because
                ' the stored number can be one past the list. Example: with ICalcDim 2, a stored 3
                ' gives index 2, and since that is above 1 it becomes 1, the second item.
                Dim IDimSel As Integer = ValIntRange(Calc.Value2, 1, cmbAccumDim.Items.Count + 1) - 1
                If IDimSel > ICalcDim - 1 Then IDimSel -= 1
                cmbAccumDim.SelectedIndex = IDimSel
                '
            ElseIf Calc.IType = CalcType.Multilply Then
                '
                Dim IDimSel As Integer = Selats.IMeasDim - 1
                ' Selats.IMeasDim below 1 leaves no measure dimension, so the stored Value1 is
                ' used instead.
                If IDimSel < 0 Then
                    IDimSel = ValIntRange(Calc.Value1, 1, cmbMultiplyDim.Items.Count) - 1
                End If
                cmbMultiplyDim.SelectedIndex = IDimSel

                cmbMultiplyEleFactor1.SelectedIndex = ValIntRange(Calc.Value2, 1, cmbMultiplyEleFactor1.Items.Count) - 1
                cmbMultiplyEleFactor2.SelectedIndex = ValIntRange(Calc.Value3, 1, cmbMultiplyEleFactor2.Items.Count) - 1
                ' Both values empty means a new calculation, so factor 2 defaults to the second
                ' item, as in SetupCalcTypeMenus.
                If Calc.Value1 = "" And Calc.Value2 = "" And cmbMultiplyEleFactor2.Items.Count > 1 Then
                    cmbMultiplyEleFactor2.SelectedIndex = 1
                End If
                ' Text that isn't a number is replaced with the neutral factor "1.0".
                If IsNumeric(Calc.Value4) Then
                    txtMultiplyConstFactor3.Text = Calc.Value4
                Else
                    txtMultiplyConstFactor3.Text = "1.0"
                End If
                '
            ElseIf Calc.IType = CalcType.Division Then
                '
                Dim IDimSel As Integer = Selats.IMeasDim - 1
                ' Dimension restored with the same rule as Multiply.
                If IDimSel < 0 Then
                    IDimSel = ValIntRange(Calc.Value1, 1, cmbDivisionDim.Items.Count) - 1
                End If
                cmbDivisionDim.SelectedIndex = IDimSel

                cmbDividend.SelectedIndex = ValIntRange(Calc.Value2, 1, cmbDividend.Items.Count) - 1
                cmbDivisor.SelectedIndex = ValIntRange(Calc.Value3, 1, cmbDivisor.Items.Count) - 1
                ' Same default for a new calculation: the divisor starts on the second item.
                If Calc.Value1 = "" And Calc.Value2 = "" And cmbDivisor.Items.Count > 1 Then
                    cmbDivisor.SelectedIndex = 1
                End If
                If IsNumeric(Calc.Value4) Then
                    txtDivisionConstFactor3.Text = Calc.Value4
                Else
                    txtDivisionConstFactor3.Text = "1.0"
                End If
            End If
            '
        Catch ex As Exception
            ' Any failure while restoring leaves the controls partly filled and tells the user to
            ' redefine the calculation.
            MessageBox.Show("Calculation must be redefined.", "Display Calculation Exception")

        End Try
        '
    End Sub
    '
    Public Sub SetAtr(ByVal strAtr As String)
        '
        For I As Integer = 0 To cmbAtr.Items.Count - 1
            If cmbAtr.Items.Item(I).ToString() = strAtr Then
                ' Selecting the attribute raises cmbAtr_SelectedIndexChanged, which refills
                ' cmbValue.
                cmbAtr.SelectedIndex = I
                Exit For
            End If
        Next I
        '
    End Sub
    '
    Public Sub SetAtrCombo(ByVal icmb As Integer, ByVal strAtr As String, ByVal strVal As String)
        '
        Dim cmb As ComboBox = Nothing
        Dim IAtrCmb As Integer
        Dim lbl As Label = Nothing
        '
        GetAtrComboLabelIndex(icmb, lbl, cmb, IAtrCmb)
        ' The label gets the attribute first, then the field number is looked up again by title,
        ' replacing the one GetAtrComboLabelIndex found from the old label text.
        lbl.Text = strAtr
        For J As Integer = 3 To Selat.NAtFlds - 1
            If lbl.Text = Selat.AtFldTit(J) Then IAtrCmb = J
        Next J
        '
        cmb.Items.Clear()
        '
        For J As Integer = 1 To Selat.NAtVal(IAtrCmb)
            cmb.Items.Add(Selat.AtVal(J, IAtrCmb))
        Next J
        ' The per-value entry is added last, and only when adding, matching the range skipped in
        ' CreateSumAtributeComboCalc.
        If bEditCalc = False Then cmb.Items.Add("Create a Calculation for each Value (except null)")
        '
        For J As Integer = 0 To cmb.Items.Count - 1
            If cmb.Items.Item(J).ToString() = strVal Then
                cmb.SelectedIndex = J
                Exit For
            End If
        Next J
        ' An empty value, as passed by SelectAttribute, selects the first real value.
        If strVal.Length = 0 Then
            cmb.SelectedIndex = 0
        End If
        '
        CreateCalcTitle()
    End Sub
    '
    Public Function GetAtrValue(ByVal icmb As Integer) As String
        '
        Dim strVal As String = ""
        Dim lbl As Label = Nothing
        Dim cmb As ComboBox = Nothing
        Dim IAtr As Integer
        '
        GetAtrComboLabelIndex(icmb, lbl, cmb, IAtr)
        ' Returns the slot's current text, which may be the "Create" entry.
        strVal = cmb.Text
        '
        Return strVal
        '
    End Function
    '
    Public Sub ClearAtrCombo(ByVal icmb As Integer)
        '
        Dim lbl As Label = Nothing
        Dim cmb As ComboBox = Nothing
        Dim IAtr As Integer
        '
        GetAtrComboLabelIndex(icmb, lbl, cmb, IAtr)
        ' A blank label matches no field title, so GetAtrComboLabelIndex no longer finds a field
        ' for this slot.
        lbl.Text = ""
        cmb.Items.Clear()
        '
    End Sub
    '
    Public Sub GetAtrComboLabelIndex(ByVal icmb As Integer, ByRef lbl As Label, ByRef cmb As ComboBox, ByRef IAtr As Integer)
        '
        Select Case icmb
            ' Slots 1 to 4 map to their own label and combo; any other number maps to slot 5.
            Case 1
                lbl = lblAtr1
                cmb = cmbValue1
            Case 2
                lbl = lblAtr2
                cmb = cmbValue2
            Case 3
                lbl = lblAtr3
                cmb = cmbValue3
            Case 4
                lbl = lblAtr4
                cmb = cmbValue4
            Case Else
                lbl = lblAtr5
                cmb = cmbValue5
        End Select
        ' IAtr is set only when the label matches a field title from index 3 upward; otherwise the
        ' caller's value is left as it was.
        For I As Integer = 3 To Selat.NAtFlds - 1
            If lbl.Text = Selat.AtFldTit(I) Then IAtr = I
        Next I
        '
    End Sub
    '
    Public Sub SetValue(ByVal strValue As String)
        '
        For I As Integer = 0 To cmbValue.Items.Count - 1
            ' No match leaves the current selection unchanged.
            If cmbValue.Items.Item(I).ToString() = strValue Then
                cmbValue.SelectedIndex = I
                Exit For
            End If
        Next I
    End Sub
    '
    Public Sub CreateEletab(ByRef EleTab As clsMDAEleTab)
        '
        Dim I1 As Integer
        ' Builds a selection grid over base elements and earlier calculations only. The query
        ' keeps rows whose ID is below NElmtNonCalc + ICalcIndex, so the calculation can't select
        ' itself or later ones. Example: NElmtNonCalc 10 and ICalcIndex 3 keeps IDs below 13.
        Dim varColHeads() As String
        Dim varPrevColHeadings() As String
        '
        Dim SelCalcEleTable As New DataTable
        Dim SelCalcEleAdp As New OleDbDataAdapter("Select * from [" & Selat.TableNameOnly & "]  Where " & AddBraket(Selat.TableNameOnly & "_ID") & " < " & (Selat.NElmtNonCalc + ICalcIndex).ToString, Selat.cnn)
        SelCalcEleAdp.Fill(SelCalcEleTable)
        '
        EleTab = New clsMDAEleTab
        EleTab.bDateTrunc = True
        EleTab.bSaveHierInfo = True
        EleTab.bMDABtnVisible = False
        EleTab.IDimNumber = Selat.IDimNumber
        EleTab.IDBTyp = Selat.IDBTyp
        Dim NTblFlds As Integer = SelCalcEleTable.Columns.Count
        ReDim varPrevColHeadings(1)
        ReDim varColHeads(NTblFlds + 1)
        ' The previous-headings array has one entry, the name of the second column.
        varPrevColHeadings(1) = SelCalcEleTable.Columns.Item(1).ColumnName
        ' Column names go into 1-based slots to match the table setup call.
        For I1 = 1 To NTblFlds
            '
            varColHeads(I1) = SelCalcEleTable.Columns.Item(I1 - 1).ColumnName
            '
        Next I1
        ' The width array is passed with every entry zero.
        Dim ColWidths(NTblFlds) As Integer
        EleTab.TabSetup(Selat.cnn, SelCalcEleTable, "", Selat.TableNameOnly, Selat.TableNameOnly & "_ID", 1, varPrevColHeadings, NTblFlds, varColHeads, ColWidths)
        EleTab.Helpfile = Selat.Helpfile
        EleTab.IHelpOn = 1
        '
        EleTab.CalculationsOn = False
        '
    End Sub
    Public Sub LoadShareBaseElements()
        '
        Dim ITab As Integer = cmbDim.SelectedIndex + 1
        ' Selats.Item is addressed by combo index + 1.
        Dim EleTab As clsMDAEleTab = Selats.Item(ITab)
        '
        cmbBaseElement.Items.Clear()
        For I As Integer = 1 To EleTab.NElmt
            cmbBaseElement.Items.Add(EleTab.IDFullTitle(I))
        Next I
        '
        Dim IBaseSel As Integer = 0
        ' Value3 holds the saved base-element position; anything out of range, or any number below
        ' 1, falls back to the first element.
        If IsNumeric(Calc.Value3) Then
            IBaseSel = Convert.ToInt32(Calc.Value3) - 1
            If IBaseSel < 0 Or IBaseSel >= cmbBaseElement.Items.Count Then IBaseSel = 0
        End If
        cmbBaseElement.SelectedIndex = IBaseSel
        '
        CreateCalcTitle()
        '
    End Sub
    '
    Public Sub LoadPDBaseElements()
        '
        Dim ITab As Integer = cmbPDDim.SelectedIndex + 1
        ' Same lookup as the Share tab, for the percent-difference dimension.
        Dim EleTab As clsMDAEleTab = Selats.Item(ITab)
        '
        cmbPDBaseElement.Items.Clear()
        For I As Integer = 1 To EleTab.NElmt
            cmbPDBaseElement.Items.Add(EleTab.IDFullTitle(I))
        Next I
        '
        Dim IBaseSel As Integer = 0
        ' Same Value3 handling as LoadShareBaseElements.
        If IsNumeric(Calc.Value3) Then
            IBaseSel = Convert.ToInt32(Calc.Value3) - 1
            If IBaseSel < 0 Or IBaseSel >= cmbPDBaseElement.Items.Count Then IBaseSel = 0
        End If
        cmbPDBaseElement.SelectedIndex = IBaseSel
        '
        CreateCalcTitle()
        '
    End Sub
    '
    Public Sub SetupCalcTypeMenus()
        '
        Dim NElmtNonCalc As Integer = Selat.NElmtNonCalc + ICalcIndex - 1
        ' NElmtNonCalc, above, counts base elements plus the calculations before this one, so
        ' element pickers never offer this calculation or later ones.
        Dim ItemIndex As Integer
        '
        cmbAtr.Items.Clear()
        ' The attribute tabs exist only when the table has attribute fields from index 3 upward;
        ' otherwise they are removed.
        If Selat.NAtFlds > 3 Then
            '
            If TabControl1.TabPages.Contains(tSum) = False Then
                TabControl1.TabPages.Add(tSum)
            End If
            '
            For ItemIndex = 3 To Selat.NAtFlds - 1
                cmbAtr.Items.Add(Selat.AtFldTit(ItemIndex))
            Next
            cmbAtr.SelectedIndex = 0
        Else
            If TabControl1.TabPages.Contains(tSum) Then
                TabControl1.TabPages.Remove(tSum)
            End If
        End If
        '
        clbAttributes.Items.Clear()
        If Selat.NAtFlds > 3 Then
            '
            If TabControl1.TabPages.Contains(tSumAtributeCombos) = False Then
                TabControl1.TabPages.Add(tSumAtributeCombos)
            End If
            '
            For ItemIndex = 3 To Selat.NAtFlds - 1
                clbAttributes.Items.Add(Selat.AtFldTit(ItemIndex))
            Next
        Else
            If TabControl1.TabPages.Contains(tSumAtributeCombos) Then
                TabControl1.TabPages.Remove(tSumAtributeCombos)
            End If
        End If

        ' All five combo slots start empty; DisplayCalc or the checklist refills them.
        For ItemIndex = 1 To 5
            ClearAtrCombo(ItemIndex)
        Next ItemIndex
        '
        Dim EleTab As clsMDAEleTab
        '
        lblAccumElement.Text = Sing(Selat.Desc) & " to Accumulate:"
        cmbAccumElement.Items.Clear()
        For ItemIndex = 1 To NElmtNonCalc
            cmbAccumElement.Items.Add(Selat.IDFullTitle(ItemIndex))
        Next
        cmbAccumElement.SelectedIndex = 0

        cmbAccumDim.Items.Clear()

        For Each EleTab In Selats.colEleTabs
            ' The calculation's own table is left out of the accumulate dimension list, which is
            ' the offset btnOk_Click and DisplayCalc correct for.
            If EleTab.Desc = Selat.Desc Then
            Else
                cmbAccumDim.Items.Add(EleTab.Desc)
            End If
        Next EleTab
        cmbAccumDim.SelectedIndex = 0
        '
        If Selats.IMeasDim = ICalcDim Then
            '
            If TabControl1.TabPages.Contains(tShare) = False Then
                ' Share, percent-difference, multiply and divide choices are filled only when this
                ' calculation belongs to the measure dimension.
                TabControl1.TabPages.Add(tShare)
            End If
            '
            If TabControl1.TabPages.Contains(tPercentDifference) = False Then
                TabControl1.TabPages.Add(tPercentDifference)
            End If
            '
            If TabControl1.TabPages.Contains(tPercentDiffPreviousPeriod) = False Then
                TabControl1.TabPages.Add(tPercentDiffPreviousPeriod)
            End If
            '
            Dim EleTabMeasure As clsMDAEleTab = Selats.Item(Selats.IMeasDim)
            cmbMeasure.Items.Clear()
            For ItemIndex = 1 To NElmtNonCalc
                ' Measure names come from the measure table, limited to the first NElmtNonCalc
                ' positions.
                cmbMeasure.Items.Add(EleTabMeasure.IDFullTitle(ItemIndex))
            Next
            cmbMeasure.SelectedIndex = 0
            '
            cmbDim.Items.Clear()
            For Each EleTab In Selats.colEleTabs
                cmbDim.Items.Add(EleTab.Desc)
            Next EleTab
            cmbDim.SelectedIndex = 0
            ' Selats.IBrnDim, when set, overrides the first-item default.
            If Selats.IBrnDim > 0 Then cmbDim.SelectedIndex = Selats.IBrnDim - 1
            '
            cmbPDMeasure.Items.Clear()
            For ItemIndex = 1 To NElmtNonCalc
                cmbPDMeasure.Items.Add(EleTabMeasure.IDFullTitle(ItemIndex))
            Next
            cmbPDMeasure.SelectedIndex = 0
            '
            cmbPDDim.Items.Clear()
            For Each EleTab In Selats.colEleTabs
                cmbPDDim.Items.Add(EleTab.Desc)
            Next EleTab
            cmbPDDim.SelectedIndex = 0
            '
            cmbPDPPMeasure.Items.Clear()
            For ItemIndex = 1 To NElmtNonCalc
                cmbPDPPMeasure.Items.Add(EleTabMeasure.IDFullTitle(ItemIndex))
            Next
            cmbPDPPMeasure.SelectedIndex = 0
            '
            cmbPDPPDim.Items.Clear()
            For Each EleTab In Selats.colEleTabs
                cmbPDPPDim.Items.Add(EleTab.Desc)
            Next EleTab
            cmbPDPPDim.SelectedIndex = 0
            ' ---------------------------------------------------------------
            ' Multiply...
            ' ---------------------------------------------------------------
            '
            cmbMultiplyDim.Items.Clear()
            For Each EleTab In Selats.colEleTabs
                cmbMultiplyDim.Items.Add(EleTab.Desc)
            Next EleTab
            ' The multiply dimension defaults to the measure dimension.
            cmbMultiplyDim.SelectedIndex = Selats.IMeasDim - 1
            '
            cmbMultiplyEleFactor1.Items.Clear()
            cmbMultiplyEleFactor2.Items.Clear()
            For ItemIndex = 1 To NElmtNonCalc
                cmbMultiplyEleFactor1.Items.Add(EleTabMeasure.IDFullTitle(ItemIndex))
                cmbMultiplyEleFactor2.Items.Add(EleTabMeasure.IDFullTitle(ItemIndex))
            Next
            ' "Unused" sits just after the real measures, at the index CreateCalcTitle tests
            ' against factor 1's count.
            cmbMultiplyEleFactor2.Items.Add("Unused")
            cmbMultiplyEleFactor1.SelectedIndex = 0
            cmbMultiplyEleFactor2.SelectedIndex = 0
            If cmbMultiplyEleFactor2.Items.Count > 1 Then
                ' Defaults factor 2 to the second entry, which is "Unused" when there is only one
                ' measure.
                cmbMultiplyEleFactor2.SelectedIndex = 1
            End If
            txtMultiplyConstFactor3.Text = "1.0"
            ' ---------------------------------------------------------------
            ' Division...
            ' ---------------------------------------------------------------
            '
            cmbDivisionDim.Items.Clear()
            For Each EleTab In Selats.colEleTabs
                cmbDivisionDim.Items.Add(EleTab.Desc)
            Next EleTab
            cmbDivisionDim.SelectedIndex = Selats.IMeasDim - 1
            '
            cmbDividend.Items.Clear()
            cmbDivisor.Items.Clear()
            For ItemIndex = 1 To NElmtNonCalc
                cmbDividend.Items.Add(EleTabMeasure.IDFullTitle(ItemIndex))
                cmbDivisor.Items.Add(EleTabMeasure.IDFullTitle(ItemIndex))
            Next
            cmbDividend.SelectedIndex = 0
            cmbDivisor.SelectedIndex = 0
            If cmbDivisor.Items.Count > 1 Then
                cmbDivisor.SelectedIndex = 1
            End If
            ' Neutral constant so new titles carry no extra factor.
            txtDivisionConstFactor3.Text = "1.0"

        Else
            ' On other dimensions the measure-based tabs are taken off the control.
            If TabControl1.TabPages.Contains(tShare) Then
                TabControl1.TabPages.Remove(tShare)
            End If
            If TabControl1.TabPages.Contains(tPercentDifference) Then
                TabControl1.TabPages.Remove(tPercentDifference)
            End If
            If TabControl1.TabPages.Contains(tPercentDiffPreviousPeriod) Then
                TabControl1.TabPages.Remove(tPercentDiffPreviousPeriod)
            End If
            If TabControl1.TabPages.Contains(tMultiply) Then
                TabControl1.TabPages.Remove(tMultiply)
            End If
            If TabControl1.TabPages.Contains(tDivide) Then
                TabControl1.TabPages.Remove(tDivide)
            End If
        End If
        '
    End Sub
    '
    Private Sub SelectAttribute(ByVal AtrSelected As String)
        '
        If clbAttributes.SelectedItems.Count = 5 Or NSumAtributeCombos = 5 Then
            ' Five is the number of combo slots and array entries in use, at indexes 1 to 5.
            MsgBox("Max number of Attributes already Selected.", vbOKOnly + vbInformation, "Max Attributes Already Selected.")
            Return
        End If
        '
        For I As Integer = 1 To NSumAtributeCombos
            ' An attribute already in a slot is not added again.
            If SumAtributeCombos(I) = AtrSelected Then
                Return
            End If
        Next I
        '
        NSumAtributeCombos += 1
        SumAtributeCombos(NSumAtributeCombos) = AtrSelected
        ' The new slot is filled with that attribute's values and its first value is selected.
        SetAtrCombo(NSumAtributeCombos, AtrSelected, "")
        '
    End Sub
    '
    Private Sub MakeUniqueTitle(ByRef Title As String)
        ' Adds " 1", " 2" and so on to Calc.Title, cut to 37 characters first so the 40-character
        ' limit holds, until IsTitleOk accepts the text.
        Dim ITitle As Integer = 0
        Dim IProblem As Integer
        '
        While IsTitleOk(Calc.Title, IProblem) = False
            ' Example: when "Total Region: West" is taken, the loop tries "Total Region: West 1",
            ' then "Total Region: West 2", and so on.
            ITitle += 1
            Calc.Title = Calc.Title.Substring(0, Math.Min(Calc.Title.Length, 37)) & " " & ITitle.ToString
        End While
    End Sub
#End Region

End Class

' Lets the user narrow a set of elements held by a clsETEleTab to those whose value in one
' attribute field matches chosen values. The caller runs Setup, which copies the current selection
' into ISrchSel, shows the form, then calls Retrn to read the outcome. On load the field list gets
' the fields that have values in the selection, and picking a field fills the value list with that
' field's distinct values. Picking values counts matches through FindValues. OK compacts ISrchSel
' to the matching positions and closes, and Retrn then applies that to the caller's table unless
' the form was canceled.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports GenSubs
Friend Class frmAttrbutF
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Parallel 1-based arrays for the field list: the title shown at each list position and the
	''' field number it stands for.
	''' </summary>
	Dim strAtrTit2() As String
	Dim IAtrINX() As Integer
	''' <summary>
	''' Parallel 1-based arrays for the value list: the text shown in lbValues and the value
	''' FindValues compares element values against.
	''' </summary>
	Dim strXDesc() As String
    Dim strXVals() As String
    ''' <summary>
    ''' Flags for which standard values of the field occur in the selection; IDesc holds the 1-based
    ''' positions of the values the user selected.
    ''' </summary>
    Dim IDescf() As Integer
	Dim IDesc() As Integer
	''' <summary>
	''' Set by the caller to a field number; Load turns it into a list position, and picking a field
	''' turns it back into a field number.
	''' </summary>
	Public IAtFld As Integer

	Dim ICancel As Integer

    ''' <summary>
    ''' NSrch is the count of entries in the 1-based ISrchSel; before OK these are element numbers,
    ''' after OK they are positions in the original selection.
    ''' </summary>
    Dim NSrch As Integer
	Dim ISrchSel() As Integer
    Dim AtName As String
    Public Selat As clsETEleTab
	
	Public Sub Setup(ByRef SelAtI As clsETEleTab)
		
		' Start as canceled; only OK clears this, so any other way of closing reports a cancel.
		ICancel = 1
		
		Selat = SelAtI
		NSrch = Selat.NAvl
		
        ' Slot 0 is unused; every loop over the selection runs from 1 to NSrch.
        ReDim ISrchSel(NSrch)
        Dim J As Integer
        For J = 1 To NSrch
            ISrchSel(J) = Selat(J)
        Next J

        lblSubset.Text = "Current Subset Size: " & FormatNumber(NSrch, 0) & " " & GSubs.SingPlrl(Selat.Desc, NSrch)
    End Sub
	
	Public Sub Retrn(ByRef NFndO As Integer, ByRef SelAtO As clsETEleTab, ByRef IRtn As Integer)
		
		' IRtn is 0 only after OK; NFndO and SelAtO are left untouched otherwise.
		IRtn = ICancel
		
		If ICancel <> 0 Then ' User canceled Attribute selection
			Exit Sub
		End If
		
		NFndO = NSrch
        Dim J As Integer
        ' ISrchSel rises and each entry is at least J, so this in-place copy reads each position
        ' before it can be overwritten. For example, ISrchSel = 2,4 gives SelAtO(1) = SelAtO(2),
        ' then SelAtO(2) = SelAtO(4). The positions follow the order passed to Setup, so SelAtO
        ' must hold that same order.
        For J = 1 To NFndO
            SelAtO(J) = SelAtO(ISrchSel(J))
        Next J
    End Sub
	
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        ICancel = 1
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
        ' The keyword opened in the help file depends on whether the table is the external one.
        HP.HelpNamespace = Selat.Helpfile
        'open the MDA Creator help file when the form is using the external element table
        If Selat.MDABuilder.bMDAccess Then
            System.Windows.Forms.Help.ShowHelp(Me, HP.HelpNamespace, System.Windows.Forms.HelpNavigator.KeywordIndex, "External Element Table Search")
        Else
            System.Windows.Forms.Help.ShowHelp(Me, HP.HelpNamespace, System.Windows.Forms.HelpNavigator.KeywordIndex, "Element Table Search")
        End If

    End Sub

    Private Sub FindValues(ByVal Index As Integer)
        Dim I, J, Cnt, NFnd As Integer
        Dim Scomp As String
        Dim SMsg As String

        Cnt = 0
        For I = 1 To lbValues.Items.Count
            If lbValues.GetSelected(I - 1) = True Then
                Cnt = Cnt + 1
                IDesc(Cnt) = I
            End If
        Next I

        ' With nothing selected the form stays open and the selection is unchanged.
        If Cnt = 0 Then
            MsgBox("Select a value or values to search for.", MsgBoxStyle.Information, "Select a value")
            Exit Sub
        End If

        NFnd = 0
        For J = 1 To NSrch
            ' Entries past the table's element count are skipped here and are never counted as
            ' matches.
            If ISrchSel(J) > Selat.NElmt Then Continue For
            Scomp = Selat.GetAtVal(ISrchSel(J), IAtFld)
            For I = 1 To Cnt
                ' An element counts once even if several selected values could match it.
                If Scomp = strXVals(IDesc(I)) Then
                    NFnd = NFnd + 1
                    ' When selecting more than an item model summary needed the objects as well 
                    If Index = 1 Then ISrchSel(NFnd) = J
                    Exit For
                End If
            Next
        Next

        ' Search (Index 0) only reports the count; OK (Index 1) commits the narrowed selection.
        If Index = 0 Then
            AtName = GSubs.SingPlrl(Selat.AtFldTit(IAtFld), Cnt)
            If Cnt > 1 Then
                SMsg = "these " & AtName & "."
            Else
                SMsg = "this " & AtName & " value: " & strXVals(IDesc(1))
            End If
            ' The wording says "in current set" whenever the selection is smaller than the whole
            ' table.
            If NSrch = Selat.NElmt Then
                Label3.Text = GSubs.Trimn(NFnd) & " " & GSubs.SingPlrl(Selat.Desc, NFnd) & " found with " & SMsg
            Else
                Label3.Text = GSubs.Trimn(NFnd) & " " & GSubs.SingPlrl(Selat.Desc, NFnd) & " found in current set with " & SMsg
            End If
        Else
            ' Free memory in utility procedures
            strAtrTit2 = Nothing
            IAtrINX = Nothing
            strXDesc = Nothing
            strXVals = Nothing
            IDesc = Nothing
            IDescf = Nothing
            ' Reload element selection array
            NSrch = NFnd
            ICancel = 0
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both buttons; the sender decides whether to commit or only to count.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click, btnSearch.Click
        Dim Index As Integer
        If eventSender Is btnOK Then
            Index = 1
        ElseIf eventSender Is btnSearch Then
            Index = 0
        End If
        FindValues(Index)
    End Sub

    Private Sub AttrbutF_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim DeltaX, NBut, K As Integer
        Dim I, J, NAtAvl As Integer
        Dim AtxVal As String
        Dim IAtrFnd() As Integer
        SelMenuSubs.Form_Center(Me)
        Me.Text = GSubs.Sing(Selat.Desc) & " Attribute Field and Value Selection"

        btnHelp.Visible = Selat.IHelpOn

        ' Position command buttons
        DeltaX = btnOK.Width \ 2
        ' For example, with NBut of 3 and buttons 80 wide, the row is 3*80 + 2*40 = 320 wide, so
        ' on a form 400 wide btnOK starts at 40.
        NBut = 2 + Selat.IHelpOn
        btnOK.Left = (Me.Width - (NBut * btnOK.Width + (NBut - 1) * DeltaX)) \ 2
        btnCancel.Left = btnOK.Left + btnOK.Width + DeltaX
        btnHelp.Left = btnCancel.Left + btnOK.Width + DeltaX

        ' List all or selected attribute fields
        ReDim strAtrTit2(Selat.NAtFlds)
        ReDim IAtrINX(Selat.NAtFlds)

        ' Find attributes present in select elements
        NAtAvl = 0
        ' Fields are only filtered when the selection is smaller than the table; for the full
        ' table every field is listed.
        If NSrch <> Selat.NElmt Then
            ReDim IAtrFnd(Selat.NAtFlds)
            For J = 1 To NSrch
                If ISrchSel(J) > Selat.NElmt Then Continue For
                For I = 1 To Selat.NAtFlds
                    ' A field already marked is not tested again for later elements.
                    If IAtrFnd(I) = 1 Then Continue For
                    AtxVal = Selat.GetAtVal(ISrchSel(J), I)
                    ' A field is marked once any selected element holds one of its standard
                    ' values.
                    For K = 1 To Selat.NAtVal(I)
                        If AtxVal = Selat.AtVal(K, I) Then
                            IAtrFnd(I) = 1
                            Exit For
                        End If
                    Next
                    ' A field with no standard value list takes any value, so it is marked as soon
                    ' as an element is scanned.
                    If Selat.NAtVal(I) = 0 Then IAtrFnd(I) = 1
                Next

            Next

            For I = 1 To Selat.NAtFlds
                If IAtrFnd(I) = 1 Then
                    NAtAvl = NAtAvl + 1
                    strAtrTit2(NAtAvl) = Selat.AtFldTit(I)
                    IAtrINX(NAtAvl) = I
                End If
            Next

            Array.Clear(IAtrFnd, 0, IAtrFnd.Length)
        Else
            For I = 1 To Selat.NAtFlds
                NAtAvl = NAtAvl + 1
                strAtrTit2(NAtAvl) = Selat.AtFldTit(I)
                IAtrINX(NAtAvl) = I
            Next I
        End If
        lbAtrb.Items.Clear()
        Label1.Text = GSubs.Trimn(NAtAvl) & " Fields have values"
        For I = 1 To NAtAvl
            lbAtrb.Items.Add(strAtrTit2(I))
        Next

        ' Converts the incoming field number to its position in the list, if that field is listed.
        For I = 1 To NAtAvl
            If IAtFld = IAtrINX(I) Then IAtFld = I
        Next

        ' A field number that is not listed, or is out of range, falls back to the first entry.
        If (IAtFld < 1) Or (IAtFld > NAtAvl) Then
            IAtFld = 1
        End If

        If NAtAvl > 0 Then
            ' Setting the selection raises lbAtrb_SelectedIndexChanged, which fills the value
            ' list.
            lbAtrb.SelectedIndex = IAtFld - 1 ' Select first entry
            lbAtrb.SetSelected(lbAtrb.SelectedIndex, True)
        End If

    End Sub

    Private Sub lbAtrb_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lbAtrb.SelectedIndexChanged

        'Called when attribute field is selected
        Dim I, J, NAtxVal As Integer
        Dim IFnd, IPos As Integer
        Dim AtxValo, AtxVal, XVal As String

        Cursor.Current = Cursors.WaitCursor
        If IAtFld <> lbAtrb.SelectedIndex + 1 Then
            Label3.Text = "" ' Clear count label
        End If
        IAtFld = lbAtrb.SelectedIndex + 1
        ' From here IAtFld holds the table's field number, not the list position.
        IAtFld = IAtrINX(IAtFld)
        'UPGRADE_WARNING: Couldn't resolve default property of object Selat.NAtVal(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ReDim strXDesc(Selat.NAtVal(IAtFld))
        'UPGRADE_WARNING: Couldn't resolve default property of object Selat.NAtVal(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ReDim strXVals(Selat.NAtVal(IAtFld))
        'UPGRADE_WARNING: Couldn't resolve default property of object Selat.NAtVal(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ReDim IDescf(Selat.NAtVal(IAtFld))
        NAtxVal = 0
        AtxValo = ""

        ' List unique values
        For J = 1 To NSrch
            If ISrchSel(J) > Selat.NElmt Then Continue For
            AtxVal = Selat.GetAtVal(ISrchSel(J), IAtFld)
            ' Runs of the same value in consecutive elements are tested only once; J = 1 lets the
            ' first element through whatever AtxValo starts as.
            If AtxVal <> AtxValo Or J = 1 Then
                If Selat.NAtVal(IAtFld) > 0 Then ' see if in list
                    'UPGRADE_WARNING: Couldn't resolve default property of object Selat.NAtVal(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    For I = 1 To Selat.NAtVal(IAtFld)
                        If AtxVal = Selat.AtVal(I, IAtFld) Then IDescf(I) = 1 : Exit For
                    Next I
                Else ' nonstandard values, list all distinct
                    ' Fields without standard values collect each distinct raw value in sorted
                    ' order, and the same text goes into strXDesc, so the list shows the raw
                    ' value.
                    GSubs.SrchCL(AtxVal, strXVals, NAtxVal, IFnd, IPos, -1)
                    If IFnd = 0 Then ' Not found in list
                        ' Insert sorted character values
                        ReDim Preserve strXVals(NAtxVal + 1)
                        ReDim Preserve strXDesc(NAtxVal + 1)
                        GSubs.InsertC(AtxVal, strXVals, NAtxVal, IPos, NAtxVal + 2)
                        GSubs.InsertC(AtxVal, strXDesc, NAtxVal - 1, IPos, NAtxVal + 2)
                    End If
                End If
                AtxValo = AtxVal
            End If
        Next

        ' Standard values are then listed in the table's own order, showing the description but
        ' matching on the value.
        If Selat.NAtVal(IAtFld) > 0 Then
            ' Load standard attribute values present in current set
            'UPGRADE_WARNING: Couldn't resolve default property of object Selat.NAtVal(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            For I = 1 To Selat.NAtVal(IAtFld)
                If IDescf(I) = 1 Then
                    NAtxVal = NAtxVal + 1
                    strXVals(NAtxVal) = Selat.AtVal(I, IAtFld)
                    strXDesc(NAtxVal) = Selat.AtDesc(I, IAtFld, 0)
                End If
            Next
        End If

        ' IDesc is sized to hold every value being selected at once, and IDescf is cleared for the
        ' next field.
        ReDim IDesc(NAtxVal)
        ReDim IDescf(NAtxVal)
        lbValues.BeginUpdate()
        lbValues.Items.Clear()

        If NAtxVal > 0 Then
            If NAtxVal = 1 Then
                AtName = GSubs.Sing(Selat.AtFldTit(IAtFld))
            Else
                AtName = GSubs.Plrl(Selat.AtFldTit(IAtFld))
            End If
            If NSrch = Selat.NElmt Then
                Label2.Text = GSubs.Trimn(NAtxVal) & " " & AtName & " available"
            Else
                Label2.Text = GSubs.Trimn(NAtxVal) & " " & AtName & " in current " & GSubs.Sing(Selat.Desc) & " set"
            End If
            For I = 1 To NAtxVal
                'UPGRADE_WARNING: Couldn't resolve default property of object strxvals(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                lbValues.Items.Add(strXDesc(I))
            Next
            ' Selecting the first value raises lbValues_SelectedIndexChanged, so a match count
            ' shows at once.
            lbValues.SetSelected(0, True)
        Else
            ' With no values the list stays empty, and Search or OK will only ask for a selection.
            MsgBox("No " & GSubs.Plrl(Selat.Desc) & " were found with the selected values.", MsgBoxStyle.Information, "None Found")
        End If
        lbValues.EndUpdate()
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub lbValues_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lbValues.SelectedIndexChanged
        'UPGRADE_WARNING: Couldn't resolve default property of object FindValues(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Label3.Text = ""
        ' Each change of value selection recounts matches without closing the form.
        FindValues(0)
    End Sub

End Class

' Runs a dialog for choosing which table columns to export, in what order, which of them to
' aggregate and at which sort-break levels. Setup must run before the form loads, because it
' stores the clsETEleTab in Selat, which Export_Load reads, and it fills the lists from that
' object's saved choices. Checking a column in clbColumns appends it to lbSelected and, subject to
' the numeric filter, to clbAgg, so the export order is the order of checking. OK writes the
' choices back into Selat as 1-based index arrays with counts; Cancel only sets blnEECancel.
Imports MDA.SelMenuSubs
Public Class frmExcelExport
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared loop counters. The ItemCheck handler declares its own i, so SetItemChecked calls made
    ''' inside loops over this field raise ItemCheck at once without disturbing the outer count.
    ''' </summary>
    Dim i As Integer, j As Integer
    Dim IOk As Integer
    Public blnEECancel As Boolean
    Public Selat As clsETEleTab
    Private Sub Export_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ISp As Integer, IOk As Integer
        blnEECancel = False

        ISp = btnOK.Width \ 2
        ' IOk counts the visible buttons: OK, Cancel, plus Help when IHelpOn is 1.
        IOk = 2 + Selat.IHelpOn
        ' Centres the row with half-button gaps, e.g. group width 400, button width 80, IHelpOn 1:
        ' IOk 3, ISp 40, row width 320, so OK sits at 40, Cancel at 160 and Help at 280.
        btnOK.Left = (grpOkCancel.Width - (IOk * btnOK.Width + (IOk - 1) * ISp)) \ 2
        btnCancel.Left = btnOK.Left + btnOK.Width + ISp
        btnHelp.Left = btnCancel.Left + btnOK.Width + ISp
        btnHelp.Visible = (Selat.IHelpOn <> 0)

    End Sub
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click

        For i = 1 To clbColumns.Items.Count
            clbColumns.SetItemChecked(i - 1, True)
        Next

    End Sub
    Private Sub btnUnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUnSelectAll.Click

        For i = 1 To clbColumns.Items.Count
            clbColumns.SetItemChecked(i - 1, False)
        Next

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        blnEECancel = True

    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim Sbin As String

        If clbAgg.CheckedItems.Count = 0 And chkTotalsOnly.Checked Then
            MessageBox.Show("No Aggregate Fields are selected, but Totals Only option has been checked." & vbCrLf & _
                "This will not result in any records.  Totals Only option will be reset.", "No Aggregate Fields Selected.", _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            chkTotalsOnly.Checked = False
            ' The dialog stays open, with nothing written to Selat yet, so the user sees the reset
            ' option before pressing OK again.
            Exit Sub
        End If

        ' lbSelected holds titles in the order they were checked, so IEESel receives 1-based
        ' TabTits positions in that order.
        Selat.NEESel = 0
        For i = 1 To lbSelected.Items.Count
            Sbin = lbSelected.Items(i - 1).ToString
            ' A title that matches several TabTits entries adds each of their positions.
            For j = 1 To Selat.NTabTits
                If Selat.TabTits(j) = Sbin Then
                    Selat.NEESel += 1
                    Selat.IEESel(Selat.NEESel) = j
                End If
            Next
        Next
        If Selat.NEESel = 0 Then
            If MessageBox.Show("No Fields are selected." & vbCrLf & _
                "Do you want to select all Fields?", "No Fields Selected.", _
                MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                For j = 1 To Selat.NTabTits
                    Selat.NEESel += 1
                    Selat.IEESel(Selat.NEESel) = j
                Next
            Else
                ' Answering No leaves the dialog open with Selat.NEESel already set to 0.
                Exit Sub
            End If
        End If

        Selat.NAgg = 0
        For i = 1 To clbAgg.Items.Count
            If clbAgg.GetItemChecked(i - 1) Then
                For j = 1 To Selat.NTabTits
                    If clbAgg.Items(i - 1) = Selat.TabTits(j) Then
                        Selat.NAgg += 1
                        Selat.IAgg(Selat.NAgg) = j
                    End If
                Next
            End If
        Next
        ' IAggGrp stores 1-based list positions, so 1 means Grand Total and k+1 means the k-th
        ' sort field listed by Setup.
        Selat.NAggGrp = 0
        For i = 1 To clbAggGrp.Items.Count
            If clbAggGrp.GetItemChecked(i - 1) Then
                Selat.NAggGrp += 1
                Selat.IAggGrp(Selat.NAggGrp) = i
            End If
        Next
        Selat.bTotalsOnly = chkTotalsOnly.Checked
        Selat.bEEJustNum = chkJustNum.Checked
        Selat.NEEDecPlc = Convert.ToInt32(nudDecPlc.Value)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Close()

    End Sub

    ''' <summary>
    ''' Must be called before the form is shown. Setting chkJustNum here raises its CheckedChanged
    ''' handler, and checking clbColumns items raises ItemCheck, which is what fills lbSelected and
    ''' clbAgg.
    ''' </summary>
    Public Sub Setup(ByRef et As clsETEleTab)
        Selat = et
        blnEECancel = False

        chkTotalsOnly.Checked = Selat.bTotalsOnly
        chkJustNum.Checked = Selat.bEEJustNum
        nudDecPlc.Value = Selat.NEEDecPlc
        'Tab break fields are numbered 1...NTabSrtM1, which will correspond to field ordering with DT
        'But IAtrSrt() is array of DT column-numbers.  So iCol is IAtrSrt(i)
        clbAggGrp.Items.Clear()
        ' Position 0 is Grand Total, so sort field i lands at position i, matching how btnOK_Click
        ' numbers IAggGrp.
        clbAggGrp.Items.Add("Grand Total", False)
        For i = 1 To Selat.NAtrSrt - 1
            clbAggGrp.Items.Add(Selat.AtFldTit(Selat.IAtrSrt(i)), False)
        Next
        ' Clamps the saved level count and each saved level to NAtrSrt, the largest 1-based
        ' position the list can hold.
        If Selat.NAggGrp > Selat.NAtrSrt Then
            Selat.NAggGrp = Selat.NAtrSrt
        End If
        For i = 1 To Selat.NAggGrp
            If Selat.IAggGrp(i) > Selat.NAtrSrt Then
                Selat.IAggGrp(i) = Selat.NAtrSrt
            End If
            clbAggGrp.SetItemChecked(Selat.IAggGrp(i) - 1, True)
        Next
        For i = 1 To Selat.NTabTits
            clbColumns.Items.Add(Selat.TabTits(i), False)
        Next
        ' With no saved selection, every column starts checked.
        If Selat.NEESel = 0 Then
            For i = 1 To Selat.NTabTits
                clbColumns.SetItemChecked(i - 1, True)
            Next
        Else
            For i = 1 To Selat.NEESel
                ' Saved indexes outside 1..item count are skipped rather than checked.
                If Selat.IEESel(i) <= clbColumns.Items.Count And Selat.IEESel(i) > 0 Then
                    clbColumns.SetItemChecked(Selat.IEESel(i) - 1, True)
                End If
            Next
        End If

        ' Runs after the clbColumns checks so that clbAgg already holds the selected titles; items
        ' are matched by title.
        For i = 1 To Selat.NAgg
            For j = 1 To clbAgg.Items.Count
                If clbAgg.Items(j - 1) = Selat.TabTits(Selat.IAgg(i)) Then
                    clbAgg.SetItemChecked(j - 1, True)
                End If
            Next
        Next

    End Sub
    Private Sub clbColumns_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbColumns.ItemCheck
        'When an item is selected, it is added to the selected list by order of selection.
        Dim ichkItem As Integer, ichk As Integer
        Dim i As Integer, bchk As Boolean, Sbin As Object
        ' ItemCheck fires before the check state changes, so CheckedItems still shows the old
        ' state: bchk stays True only when the item is being checked now.
        ichkItem = e.Index + 1
        bchk = True
        For Each Sbin In clbColumns.CheckedItems
            If Sbin = clbColumns.Items(e.Index) Then bchk = False
        Next
        If bchk Then
            ichk = 0
            For i = 1 To lbSelected.Items.Count
                If clbColumns.Items(e.Index) = lbSelected.Items(i - 1) Then
                    ichk = 1
                End If
            Next
            If ichk = 0 Then
                lbSelected.Items.Add(clbColumns.Items(e.Index))

                ' e.Index doubles as the DT column index because clbColumns is filled from TabTits
                ' in column order. With JustNum on, only columns whose ISetFldTyp code is 1 or 3
                ' become aggregate candidates.
                If chkJustNum.Checked = False Or SelMenuSubs.ISetFldTyp(Selat.DT.Columns(ichkItem - 1).DataType.Name) = 1 Or SelMenuSubs.ISetFldTyp(Selat.DT.Columns(ichkItem - 1).DataType.Name) = 3 Then
                    clbAgg.Items.Add(clbColumns.Items(e.Index), False)
                End If
            End If
        Else
            ichk = 0
            For i = 1 To lbSelected.Items.Count
                If clbColumns.Items(e.Index) = lbSelected.Items(i - 1) Then
                    ichk = 1
                End If
            Next
            ' Unchecking removes the title from both lbSelected and clbAgg, by value.
            If ichk = 1 Then
                lbSelected.Items.Remove(clbColumns.Items(e.Index))
                clbAgg.Items.Remove(clbColumns.Items(e.Index))
            End If
        End If

    End Sub
    Private Sub chkJustNum_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJustNum.CheckedChanged

        Dim i As Integer
        Dim j As Integer
        Dim IAggItem As Integer
        Dim bChk As Boolean, bShow As Boolean

        ' Rebuilds clbAgg in column order, not selection order, keeping only columns that are in
        ' lbSelected and pass the type filter.
        clbAgg.Items.Clear()
        For i = 1 To clbColumns.Items.Count
            If chkJustNum.Checked = False Or SelMenuSubs.ISetFldTyp(Selat.DT.Columns(i - 1).DataType.Name) = 1 Or SelMenuSubs.ISetFldTyp(Selat.DT.Columns(i - 1).DataType.Name) = 3 Then
                bChk = False
                ' Checks come from Selat.IAgg, the state saved by Setup or the last OK, not from
                ' clbAgg's current checks. IAgg positions equal clbColumns positions because both
                ' follow TabTits order.
                For j = 1 To Selat.NAgg
                    If Selat.IAgg(j) = i Then
                        bChk = True
                    End If
                Next

                bShow = False
                For j = 1 To Selat.NAgg
                    If Selat.IAgg(j) = i Then
                        bChk = True
                    End If
                Next

                IAggItem = 0
                For j = 1 To lbSelected.Items.Count
                    If lbSelected.Items(j - 1) = clbColumns.Items(i - 1) Then
                        IAggItem = 1
                    End If
                Next
                If IAggItem = 1 Then
                    clbAgg.Items.Add(clbColumns.Items(i - 1), bChk)
                End If

            End If
        Next

    End Sub
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        ' Opens the keyword index of Selat.Helpfile at the "Excel Export" entry.
        HP.HelpNamespace = Selat.Helpfile
        Help.ShowHelp(Me, HP.HelpNamespace, HelpNavigator.KeywordIndex, "Excel Export")

    End Sub
    Private Sub ExcelExport_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        i = 1
    End Sub
    Private Sub btnSelectSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectSort.Click
        'List boxes are numbered 0...count-1 but tables are numbered 1...count
        For i = 1 To clbColumns.Items.Count
            ' Unchecking first empties lbSelected through ItemCheck, so the new export order
            ' follows the sort-field order below.
            clbColumns.SetItemChecked(i - 1, False)
        Next
        For i = 1 To Selat.NAtrSrt - 1
            ' IAtrFldPosinTab holds each sort attribute's 1-based column number; list indexes are 0-based.
            clbColumns.SetItemChecked(Selat.IAtrFldPosinTab(Selat.IAtrSrtP(i)) - 1, True)
        Next
    End Sub
    Private Sub btnSelBinary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelBinary.Click
        Dim i As Integer
        ' Adds columns with type code 1 or 3 to the existing checks without clearing the others;
        ' each new check appends to lbSelected in column order.
        For i = 1 To clbColumns.Items.Count
            If SelMenuSubs.ISetFldTyp(Selat.DT.Columns(i - 1).DataType.Name) = 1 Or SelMenuSubs.ISetFldTyp(Selat.DT.Columns(i - 1).DataType.Name) = 3 Then
                clbColumns.SetItemChecked(i - 1, True)
            End If
        Next
    End Sub

    Private Sub btnAggGrpSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAggGrpSelAll.Click

        ' Checking every level includes Grand Total at position 0.
        For i = 1 To clbAggGrp.Items.Count
            clbAggGrp.SetItemChecked(i - 1, True)
        Next

    End Sub

    Private Sub btnAggGrpUnSelAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAggGrpUnSelAll.Click

        For i = 1 To clbAggGrp.Items.Count
            clbAggGrp.SetItemChecked(i - 1, False)
        Next

    End Sub

End Class

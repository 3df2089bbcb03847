Imports System.Windows.Forms
Public Class ExcelExport
    Dim i, j As Integer, IOk As Integer
    Public blnEECancel As Boolean 'Boolean to be used externally to determine if the user clicked on the cancel button
    Public Selat As clsMDAEleTab
    Private Sub Export_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        blnEECancel = False 'Initialize the Export Cancel to False

        ' With IHelpOn = 1 and the designer widths, three buttons span 3*63 + 2*31 = 251 in a
        ' 294-wide group, so OK sits at (294 - 251) \ 2 = 21.
        Dim gap As Integer = btnOK.Width \ 2
        Dim numButtons As Integer = Selat.IHelpOn + 2
        btnOK.Left = (grpOkCancel.Width - ((numButtons * btnOK.Width) + ((numButtons - 1) * gap))) \ 2
        btnCancel.Left = btnOK.Left + btnOK.Width + gap
        btnHelp.Left = btnCancel.Left + btnOK.Width + gap
        btnHelp.Visible = Selat.IHelpOn

    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        For i = 1 To clbColumns.Items.Count
            clbColumns.SetItemChecked(i - 1, True)
        Next
    End Sub

    Private Sub btnUnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnSelectAll.Click
        For i = 1 To clbColumns.Items.Count
            clbColumns.SetItemChecked(i - 1, False)
        Next
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        blnEECancel = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim tmpStr As String

        ' Exit Sub keeps the dialog open before any choices are written to Selat.
        If clbAgg.CheckedItems.Count = 0 And chkTotalsOnly.Checked Then
            MessageBox.Show("No Aggregate Columns are selected, but Totals Only option has been checked." & vbCrLf & _
            "This will not result in any records.  Totals Only option will be reset.", "No Aggregate Columns Selected.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            chkTotalsOnly.Checked = False
            Exit Sub
        End If

        Selat.NEESel = 0 'Save the selected columns into array
        ' lbSelected keeps the order in which columns were checked, so IEESel follows that order
        ' rather than table order.
        For i = 1 To lbSelected.Items.Count
            tmpStr = lbSelected.Items(i - 1)
            For j = 1 To Selat.NTabTits
                If Selat.TabTits(j) = tmpStr Then
                    Selat.NEESel += 1
                    Selat.IEESel(Selat.NEESel) = j
                End If
            Next
        Next

        If Selat.NEESel = 0 Then
            If MessageBox.Show("No columns are selected." & vbCrLf & "Do you want to select all columns?", _
            "No Columns Selected.", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                For j = 1 To Selat.NTabTits
                    Selat.NEESel += 1
                    Selat.IEESel(Selat.NEESel) = j
                Next
            Else
                ' Answering No leaves the dialog open with NEESel still 0.
                Exit Sub
            End If
        End If

        Selat.NAgg = 0 'Save the aggregate columns into array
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

        Selat.NAggGrp = 0
        For i = 1 To clbAggGrp.Items.Count
            If clbAggGrp.GetItemChecked(i - 1) Then
                Selat.NAggGrp += 1
                ' Stores the list position, not a column number. Position 1 is "Grand Total" and
                ' position p > 1 is sort field IAtrSrt(p - 1).
                Selat.IAggGrp(Selat.NAggGrp) = i
            End If
        Next

        Selat.bTotalsOnly = chkTotalsOnly.Checked
        Selat.bEEJustNum = chkJustNum.Checked

        Selat.NEEDecPlc = nudDecPlc.Value

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Public Sub Setup(ByRef et As clsMDAEleTab)

        Me.Selat = et 'Class which has all the required variables
        blnEECancel = False

        ' Setup must run before the form loads, since Export_Load reads Selat.
        chkTotalsOnly.Checked = Selat.bTotalsOnly
        chkJustNum.Checked = Selat.bEEJustNum
        ' The designer range is 0 to 4, so a stored NEEDecPlc outside it makes this assignment
        ' throw.
        nudDecPlc.Value = Selat.NEEDecPlc

        clbAggGrp.Items.Clear()
        clbAggGrp.Items.Add("Grand Total", False)
        For i = 1 To Selat.NAtrSrt - 1
            clbAggGrp.Items.Add(Selat.AtFldTit(Selat.IAtrSrt(i)), False)
        Next

        ' The list holds NAtrSrt entries (Grand Total plus NAtrSrt - 1 fields), so larger counts
        ' and positions are clamped to keep SetItemChecked in range.
        If Selat.NAggGrp > Selat.NAtrSrt Then Selat.NAggGrp = Selat.NAtrSrt
        For i = 1 To Selat.NAggGrp
            If Selat.IAggGrp(i) > Selat.NAtrSrt Then Selat.IAggGrp(i) = Selat.NAtrSrt 'Only when des File is modified outside MDA all records are selected.
            clbAggGrp.SetItemChecked(Selat.IAggGrp(i) - 1, True)
        Next

        For i = 1 To Selat.NTabTits 'Fill the columns available list box under customize master table
            clbColumns.Items.Add(Selat.TabTits(i), False)
        Next

        ' Checking items here raises clbColumns_ItemCheck, which fills lbSelected and clbAgg. The
        ' clbAgg checks below rely on this running first.
        If Selat.NEESel = 0 Then 'Check all the columns
            For i = 1 To Selat.NTabTits
                clbColumns.SetItemChecked(i - 1, True)
            Next
        Else
            For i = 1 To Selat.NEESel
                ' Stored positions outside the current column list are skipped.
                If Selat.IEESel(i) <= clbColumns.Items.Count And Selat.IEESel(i) > 0 Then
                    clbColumns.SetItemChecked(Selat.IEESel(i) - 1, True)
                End If
            Next
        End If

        For i = 1 To Selat.NAgg
            For j = 1 To clbAgg.Items.Count
                If clbAgg.Items(j - 1) = Selat.TabTits(Selat.IAgg(i)) Then
                    clbAgg.SetItemChecked(j - 1, True)
                End If
            Next
        Next

    End Sub

    Private Sub clbColumns_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbColumns.ItemCheck
        'When the columns are added remove them and add them to the CLBAGG (Aggregate Checked List box to select
        Dim bUnChk As Boolean
        Dim i, IOk As Integer
        Dim k As Integer

        ' k is the 1-based column number. clbColumns is filled from TabTits in order, so item
        ' e.Index must line up with Selat.DT.Columns(e.Index).
        k = e.Index + 1
        bUnChk = True                               'Assume that the item is being unchecked
        ' ItemCheck fires before the new state is applied, so CheckedItems still holds the old
        ' state. An item absent from it is being checked now, and bUnChk True means it goes into
        ' lbSelected.
        For Each it As Object In clbColumns.CheckedItems
            If it = clbColumns.Items(e.Index) Then 'Item being checked
                bUnChk = False
            End If
        Next
        If bUnChk Then                              'Last iteration, since it is still showing it as being checked
            IOk = 0
            For i = 1 To lbSelected.Items.Count
                If clbColumns.Items(e.Index) = lbSelected.Items(i - 1) Then IOk = 1
            Next
            If IOk = 0 Then                         'Otherwise the item can be added to the bottom of the CLbColumns
                lbSelected.Items.Add(clbColumns.Items(e.Index)) 'Add the item at the bottom of the Selected listbox
                ' Or does not short-circuit, so ISetFldTyp runs even when chkJustNum is off. DT
                ' needs a column for every listed title.
                If Not chkJustNum.Checked Or clsSelMenuMod1.ISetFldTyp(Selat.DT.Columns(k - 1).DataType.Name) = 1 Or clsSelMenuMod1.ISetFldTyp(Selat.DT.Columns(k - 1).DataType.Name) = 3 Then
                    clbAgg.Items.Add(clbColumns.Items(e.Index), False)
                End If
            End If
        Else
            IOk = 0
            For i = 1 To lbSelected.Items.Count
                If clbColumns.Items(e.Index) = lbSelected.Items(i - 1) Then IOk = 1
            Next
            If IOk = 1 Then
                lbSelected.Items.Remove(clbColumns.Items(e.Index))
                clbAgg.Items.Remove(clbColumns.Items(e.Index))
            End If
        End If
    End Sub

    Private Sub chkJustNum_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJustNum.CheckedChanged
        'Add all of the available columns to the CLBAgg if JustNumeric is false, else just add the numeric items.
        clbAgg.Items.Clear()
        Dim i, j As Integer
        ' Rebuilds from the checked columns only. Check states come from Selat.IAgg
        ' as last saved, not from the list's previous checks.
        For i = 1 To clbColumns.Items.Count
            If clbColumns.GetItemChecked(i - 1) And (Not chkJustNum.Checked Or clsSelMenuMod1.ISetFldTyp(Selat.DT.Columns(i - 1).DataType.Name) = 1 Or clsSelMenuMod1.ISetFldTyp(Selat.DT.Columns(i - 1).DataType.Name) = 3) Then
                clsSelMenuMod1.bOK = False
                For j = 1 To Selat.NAgg
                    If Selat.IAgg(j) = i Then clsSelMenuMod1.bOK = True
                Next
                clbAgg.Items.Add(clbColumns.Items(i - 1), clsSelMenuMod1.bOK)
            End If
        Next
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        HP.HelpNamespace = Selat.Helpfile
        Windows.Forms.Help.ShowHelp(Me, HP.HelpNamespace, HelpNavigator.KeywordIndex, "Excel Export")
    End Sub

    Private Sub ExcelExport_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        i = 1
    End Sub
End Class

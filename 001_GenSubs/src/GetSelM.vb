' A dialog lets the user pick a subset of named elements, keeping a second list box in step with
' the checked items so that it holds them in the order they were checked. Setup copies 1-based
' arrays in and pre-checks items, so it must run before the form is shown. The ItemCheck handler
' adds or removes entries in lbSelected. OK maps those entries back to element numbers by name,
' filling ISe in selection order, flagging ISef and counting NSel, while Cancel sets ICancel to 1.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class GetSelM
    Inherits System.Windows.Forms.Form
    Public i, j, IOk, NSel, ISe(), ISef(), NEle As Integer
    Public Ele() As String
    Public ICancel As Integer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Export_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ICancel = 0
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
        ' Callers read ICancel = 1 as cancel; DialogResult ends ShowDialog, as OK's does.
        ICancel = 1
        DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        NSel = 0
        ReDim ISef(NEle)
        Dim i, j As Integer
        Dim Res As DialogResult
        ' Entries are matched to Ele by text, so an entry whose name appears twice in Ele selects
        ' both indices. Example: lbSelected holds "B","A" with Ele(1)="A", Ele(2)="B", giving
        ' ISe(1)=2, ISe(2)=1, ISef(1)=ISef(2)=1 and NSel=2.
        For i = 1 To lbSelected.Items.Count
            Dim SlaveSelected As String = lbSelected.Items(i - 1)
            For j = 1 To NEle
                If Ele(j) = SlaveSelected Then
                    NSel = NSel + 1
                    ISe(NSel) = j
                    ISef(ISe(NSel)) = 1
                End If
            Next
        Next

        ' Answering Yes selects every element in index order; answering No returns with the dialog
        ' still open, so the user can choose again.
        If NSel = 0 Then
            Res = MessageBox.Show("No columns are selected." & vbCrLf & "Do you want to select all columns?", "No Columns Selected.", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            If (Res = Windows.Forms.DialogResult.Yes) Then
                For j = 1 To NEle
                    NSel = NSel + 1
                    ISe(NSel) = j
                    ISef(ISe(NSel)) = 1
                Next
            Else
                Exit Sub
            End If
        End If

        DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    ''' <summary>
    ''' All arrays use indices 1 to NEle, and Setup only reads the ByRef arguments. Each ISei entry
    ''' is treated as an element number whose item gets checked, and every checked item reaches
    ''' lbSelected through the ItemCheck handler.
    ''' </summary>
    Public Sub Setup(ByRef tit As String, ByRef NElei As Integer, ByRef Elei() As String, ByRef NSeli As Integer, ByRef ISefi() As Integer, ByRef ISei() As Integer)
        ICancel = 0
        NEle = NElei
        NSel = NSeli
        Text = tit

        ReDim Ele(NEle)
        ReDim ISef(NEle)
        ReDim ISe(NEle)
        For i = 1 To NEle
            Ele(i) = Elei(i)
            ISef(i) = ISefi(i)
            ISe(i) = ISei(i)
            clbColumns.Items.Add(Ele(i), False)
        Next
        ' With no prior selection, every item starts checked.
        If NSel = 0 Then
            For i = 1 To NEle
                clbColumns.SetItemChecked(i - 1, True)
            Next
        Else
            For i = 1 To NEle
                ' Element numbers are 1-based, but list positions are 0-based, so entries of zero
                ' or above the item count are skipped.
                If ISe(i) <= clbColumns.Items.Count And ISe(i) > 0 Then
                    clbColumns.SetItemChecked(ISe(i) - 1, True)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' CheckedItems still shows the state before the change, so an item that is not among them is
    ''' being checked and is added. Otherwise it is being unchecked and is removed.
    ''' </summary>
    Private Sub clbColumns_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbColumns.ItemCheck

        Dim flag As Boolean = True
        Dim j As Integer = e.Index + 1
        Dim i, found As Integer
        For Each Checked_Item As Object In clbColumns.CheckedItems '\\get you all the checked items

            If Checked_Item = clbColumns.Items(e.Index) Then
                flag = False '\\checks whether the current row is checked or not.
            End If
        Next
        If flag Then
            found = 0
            For i = 1 To lbSelected.Items.Count
                If clbColumns.Items(e.Index) = lbSelected.Items(i - 1) Then
                    found = 1
                End If
            Next
            If found = 0 Then
                lbSelected.Items.Add(clbColumns.Items(e.Index))
            End If
        Else
            found = 0
            For i = 1 To lbSelected.Items.Count
                If clbColumns.Items(e.Index) = lbSelected.Items(i - 1) Then
                    found = 1
                End If
            Next
            If found = 1 Then
                lbSelected.Items.Remove(clbColumns.Items(e.Index))
            End If    '\\if not checked then it is removed here.
        End If
    End Sub

End Class

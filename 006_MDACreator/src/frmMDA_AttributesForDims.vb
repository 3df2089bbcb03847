' Lets the user choose which of the builder's available attribute fields belong to one dimension.
' The constructor lists each available field's title in the same order as the builder's 1-based
' available-field index array. OK maps the checked positions back through that array, writes the
' chosen field indices into the builder's selection arrays for this dimension, and returns
' DialogResult.OK. Only OK writes to the builder, so Cancel leaves it unchanged.
Option Strict Off
Option Explicit On

Public Class frmMDA_AttributesForDims

    Private MDABld As clsMDABuilder
    Private I, J, IDim As Integer
    Private strDimTitle As String

    Sub New(ByRef MDABldI As clsMDABuilder, ByVal IDimI As Integer, ByVal strDimTitleI As String)

        ' Required for Windows Form Designer support
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MDABld = MDABldI

        IDim = IDimI
        strDimTitle = strDimTitleI

        'add available attributes to listbox
        For I = 1 To MDABld.NAvailAttrFld
            ' List position I-1 corresponds to available index I, so the two orders must stay
            ' aligned for OK to map back correctly.
            clbAvailAttr.Items.Add(MDABld.AtFldTit(MDABld.IAvailAttrFld(I)), False)
        Next

        'load dimension title info
        Me.Text = "Select '" & strDimTitle & "' Attribute Fields"
    End Sub

    Private Sub frmMDA_AttributesForDims_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Load fires after the constructor, so this caption replaces the one set there.
        Me.Text = "Search for Possible Attribute Fields..."

        'label form
        Label1.Text = "Available Attribute Fields for Dimension: " & strDimTitle

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        'add selected attributes to dimension
        MDABld.NAttrSel(IDim) = 0
        ' The count was reset to zero above, so earlier selections are replaced rather than added
        ' to; for example, checking items 1 and 3 gives NAttrSel=2, with
        ' AttrSel(1)=IAvailAttrFld(1) and AttrSel(2)=IAvailAttrFld(3).
        With clbAvailAttr
            For J As Integer = 1 To .Items.Count
                If .GetItemChecked(J - 1) Then
                    MDABld.NAttrSel(IDim) += 1
                    MDABld.AttrSel(MDABld.NAttrSel(IDim), IDim) = MDABld.IAvailAttrFld(J)
                End If
            Next J
        End With

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        For I = 1 To clbAvailAttr.Items.Count
            clbAvailAttr.SetItemChecked(I - 1, True)
        Next I
    End Sub

    Private Sub btnUnselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnselectAll.Click
        For I = 1 To clbAvailAttr.Items.Count
            clbAvailAttr.SetItemChecked(I - 1, False)
        Next I
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        HP.HelpNamespace = MDABld.Helpfile
        Help.ShowHelp(Me, HP.HelpNamespace, HelpNavigator.KeywordIndex, "MDA Database Build")
    End Sub

End Class

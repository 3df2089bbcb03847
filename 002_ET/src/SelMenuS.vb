Imports MDA
Imports System.IO
Imports System.Drawing.Font

''' <summary>
''' Selection dialog for one element table (Selat) or several (SelAts, one tab each). Row I - 1 of
''' the selected control always holds element Ise(I), so every add, remove and move changes both in
''' step.
''' </summary>
Friend Class SelMenuS
    Inherits System.Windows.Forms.Form

#Region " MES object - Multiple Enumeration Strategic Object."

    Private Const Lb_SetHorizontalExtent As Short = &H194S   'Message to set horizontal bar extent
    Private Const Nul As Short = 0
    'MES VB Object
    'Properties------
    '5/29: Uses Selat as ETEleTab Name
    '---
    'ele Tab Object Package Form Variable
    'Name -----------------------------
    '5/29: Uses Selat as ETEleTab Name
    Public SelAts As clsETEleTabs
    Public Selat As clsETEleTab
    ''' <summary>
    ''' Node data keyed by the node's tag ("ID" &amp; key). LVPnodes does the same for the rows of
    ''' lvAvlwTv.
    ''' </summary>
    Public PNodes As New Collection
    Public LVPnodes As New Collection
    Public LVwTVNode_Key As Integer

#End Region

#Region " Private Variable Declarations "

    ''' <summary>
    ''' ISelMode is 0 when an available control was entered last, so the buttons add. It is 1 for
    ''' the selected side, so they remove.
    ''' </summary>
    Private ISelMode As Integer
    Private IMouseDown As Integer
    Private XMousePos As Single
    Private IDragAvl As Integer
    Private IDragSel As Integer
    Private InCode As Integer
    Private IActive As Integer
    Private MaxTitWid As Integer
    Private TVNode_Key As Integer
    Private NodeLast As System.Windows.Forms.TreeNode
    Private lItem As System.Windows.Forms.ListViewItem
    Private ILVHeading As Integer
    Private IFrm2Drag As Integer
    Private IFrm2Set As Integer
    Private ISplt2Drag As Integer
    Private ISplt2Set As Integer
    Private J As Integer
    Public bLoaded As Boolean = False
    Public bAddCheckHandle As Boolean = True
    Public IBeginUpdate As Integer = 0
    Private bLVSel_DoubleClick As Boolean = False
    Private bLVSel_ItemCheck As Boolean = False
    Private lvAvlwTv_Item_Index As Integer
    Private blvAvlwTv_ItemCheck As Boolean = False
    Private blvAvlwTv_DoubleClick As Boolean = False

#End Region

#Region " ET Form Methods & Properties "

#Region " Button Clicks & More "

    '*****  Print Selection List *****
    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        PrintAvail()
    End Sub

    '***** OK & Cancel Buttons *****
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click, btnCancel.Click, btnHelp.Click
        'Monitors the OK Or the Cancel Buttons
        '5/29 : Uses Selat as ETEleTab Name
        'close form if OK
        If eventSender Is btnOK Then

            ' OK unloads only the current table and then closes.
            SetSel(1)
        ElseIf eventSender Is btnCancel Then
            If SelAts IsNot Nothing Then
                ' The loop reuses the Selat field, which ends on the last table.
                For Each Selat In SelAts
                    Selat.Cancel()
                    Selat.Unload_Renamed(1)
                Next
            Else
                If Selat IsNot Nothing Then
                    Selat.Cancel()
                    Selat.Unload_Renamed(1)
                End If
            End If
            Me.Close()
        ElseIf eventSender Is btnHelp Then
            HP.HelpNamespace = Selat.Helpfile
            If Selat.MDABuilder.bMDAccess Then
                Help.ShowHelp(Me, HP.HelpNamespace, HelpNavigator.KeywordIndex, "External Element Selector")
            Else
                Help.ShowHelp(Me, HP.HelpNamespace, HelpNavigator.KeywordIndex, "Element Table")
            End If
        End If
    End Sub

    '***** Select->Ele Button & Remove Button *****
    Private Sub cmdSelAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelAll.Click
        SelAllButton()
    End Sub

    '***** Display All Avail *****
    Private Sub cmdDspAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDspAll.Click
        Dim I As Integer
        If Selat.IFullTable Then
            MsgBox("All " & GenSubs.GSubs.Plrl(Selat.Desc) & " are currently available for selecting.", MsgBoxStyle.Information, "Select " & GenSubs.GSubs.Plrl(Selat.Desc))
        Else
            SetSel(0)
            Selat.NAvl = Selat.NElmt
            For I = 1 To Selat.NAvl
                Selat.ISel(I) = I
            Next I
            Selat.IFullTable = 1
            ClearTree()
            LoadAvl()
        End If
        Update_Info()
    End Sub

    '***** Current Avail *****
    Private Sub cmdCur_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCur.Click
        Dim I As Integer
        If Nse > 0 Then
            ' The available list becomes the current selection, in selection order.
            Selat.NAvl = Nse
            For I = 1 To Nse
                Selat.ISel(I) = Ise(I)
            Next I
            Selat.IFullTable = 0
            ClearTree()
            LoadAvl()
        Else
            MsgBox("No " & GenSubs.GSubs.Plrl(Selat.Desc) & " are currently selected.", MsgBoxStyle.Information, "Select " & GenSubs.GSubs.Plrl(Selat.Desc))
        End If
    End Sub

    '***** Select Button *****
    Private Sub cmdSel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSel.Click
        SelButton()
    End Sub

    '***** Search Button *****
    Private Sub cmdSrch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSrch.Click
        SearchMenu.Show(cmdSrch, New Drawing.Point(cmdSrch.Width \ 2, cmdSrch.Height \ 2))
    End Sub
    Private Sub cmdOrgiz_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOrgiz.Click
        ReOrganize()
    End Sub
#Region " Search by Title & Attribute "

    Public Sub mnuAttribute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SearchByAtt.Click
        'This routine subsets by Attribute Values
        Dim Srch As New frmAttrbutF
        Dim INoSel, INSub As Integer
        ' IActive = 0 keeps resize and activation handling idle while the dialog is up.
        IActive = 0
        Srch.Setup(Selat)
        Srch.ShowDialog()
        Srch.Retrn(INSub, Selat, INoSel)
        IActive = 1
        ' Results apply only when INoSel is 0. INSub = 0 leaves the available list as it was.
        If INoSel = 0 Then
            If INSub = 0 Then
                MsgBox("No current selections here.", MsgBoxStyle.Information, "Select " & Selat.Desc)
            Else
                ClearTree()
                Selat.NAvl = INSub
                Selat.IFullTable = 0
                LoadAvl()
            End If
        End If
    End Sub

    Public Sub mnutitle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SearchByName.Click
        'This routine subsets by Title
        IActive = 0
        Dim Srch As New TitSrch
        Srch.Setup(Selat, Me)
        Srch.ShowDialog()
        IActive = 1
        If Selat.IModalCancel = 0 Then
            ClearTree()
            LoadAvl()
        End If
    End Sub
#End Region

#Region " Excel Export "

    Private Sub btnExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExcel.Click

        Try

            'Puts selected attributes in an excel worksheet.
            Selat.ExportExcel()

        Catch ex As Exception
            Dim str As String
            str = "Unexpected exception during Excel Export:" & vbCrLf + vbCrLf & ex.Message
            Windows.Forms.MessageBox.Show(str, "Exception during Excel Export", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

#End Region

#Region " MDA Database Creation "

    Private Sub btnMDAccess_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMDAccess.Click
        Try
            Dim MDABldr As MDA_Creator.clsMDABuilder = Selat.MDABuilder
            Dim rslt As Boolean
            ' When NSrc equals NElmt, the whole table goes to the builder. Otherwise a table of
            ' the selected or available rows is built and sorted like Selat.
            If Selat.NSrc = Selat.NElmt Then
                MDABldr.DataTbl = Selat.DT
            Else
                Dim selatSS As clsETEleTab = SetupSelectOrSubsetET()
                selatSS.SetSort(Selat.NAtrSrt, Selat.IAtrSrt)
                MDABldr.DataTbl = selatSS.DT
            End If
            MDABldr.Helpfile = Selat.Helpfile
            MDABldr.NAtrSrt = Selat.NAtrSrt
            MDABldr.IAtrSrt = Selat.IAtrSrt
            MDABldr.IAtrPosinTab = Selat.IAtrFldPosinTab
            MDABldr.bLimitedVersion = Selat.bLimitedVersion
            rslt = MDABldr.CreateMDA(Selat.DBI)

            'The next statement causes the form to close past this point if rslt is true
            If rslt Then Me.Close() : Me.Dispose() : Exit Sub
        Catch ex As Exception
            Dim str As String
            str = "Unexpected exception during MDA Database build:" & vbCrLf + vbCrLf & ex.Message
            Windows.Forms.MessageBox.Show(str, "Exception during MDA build", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)


        End Try
    End Sub

#End Region

#Region " Hierarchy Checkbox "

    Private Sub chkHier_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkHier.CheckStateChanged
        ' bLoaded keeps the change made during Load from reloading, and InCode does the same for
        ' LoadAvl.
        If InCode = 0 And bLoaded Then
            SetSel(0)
            ' Flips IHierOn between 0 and 1.
            Selat.IHierOn = Math.Abs(1 - Selat.IHierOn)
            OrgSelCtls()
            LoadAvl()
        End If
    End Sub

#End Region

#Region " Splitter bar "

    Private Sub Splt_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Splt.MouseDown
        ISplt2Drag = 1
        ' The payload is the splitter's X position. Only tvAvl_DragDrop and lvAvlwTv_DragDrop act
        ' on ISplt2Drag.
        Splt.DoDragDrop(Splt.Location.X, DragDropEffects.Move)
    End Sub

    Private Sub Splt_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Splt.MouseUp
        ISplt2Drag = 0
    End Sub

#End Region

#Region " Tabstrip1 "

    Public Sub TabStrip1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TabStrip1.Click
        ' Tables are looked up by Desc, which is also the tab text set in Load.
        If Selat IsNot SelAts(TabStrip1.SelectedTab.Text) Then
            SetSel(0)
            Selat = SelAts(TabStrip1.SelectedTab.Text)
            InitTab()
            LoadAvl()
            LoadSel()
        End If
    End Sub

#End Region

#End Region

#Region " Form1 Activation "

    Private Sub SelMenuS_Activated(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' ***** This procedure initializes variables for loading forms.
        SetHorzScl()
    End Sub

#End Region

#Region " Form1 Load "

    Private Sub SelMenuS_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' ***** This procedure initializes variables for loading forms.
        'Modifications for Multiple Element tables (MES Object)

        '5/29 : Uses Selat as ETEleTab Name
        'ET Selection Object    
        'NO clsETIniFil File processing here unless requested otherwise

        Dim FirstTab As String = ""
        IActive = 0
        'Load the tabs if applicable

        Dim tp As System.Windows.Forms.TabPage
        If TabStrip1.Controls.Count > 0 Then
            For Each tp In TabStrip1.Controls
                TabStrip1.Controls.Remove(tp)
            Next

        End If

        If SelAts Is Nothing Then
            If Selat Is Nothing Then
                MsgBox("SelAts Collection is not set.  Neither is SelAt Object.", MsgBoxStyle.Information, "Object not Set")
                Close()
                Exit Sub
            End If
            ' Each table gets SetCancel on load, and btnCancel calls Cancel on the same tables.
            Selat.SetCancel()
        Else
            Dim I As Integer = 0
            ' For Each with the field Selat as loop variable leaves it on the last table. It is
            ' set to the table to display below.
            For Each Selat In SelAts
                tp = New TabPage(Selat.Desc)
                tp.ToolTipText = "Select " + GenSubs.GSubs.Plrl(Selat.Desc)
                TabStrip1.Controls.Add(tp)
                Selat.SetCancel()

                ' The tab whose 1-based position equals ISelat2Display is shown first.
                If TabStrip1.Controls.Count = SelAts.ISelat2Display Then
                    FirstTab = Selat.Desc
                End If
            Next
            Selat = SelAts(FirstTab)
        End If

        ' ***** Set form1 width and height.
        Width = Screen.PrimaryScreen.Bounds.Width * 0.8
        ' 80% of the primary screen: 1920 x 1080 gives 1536 x 864.
        Height = Screen.PrimaryScreen.Bounds.Height * 0.8

        ' ***** Load form1 and bring to front.
        frmMain.BringToFront()
        SelMenuSubs.Form_Center(Me)

        InitTab()

        btnHelp.Visible = Selat.IHelpOn
        btnExcel.Visible = Selat.ExcelOn
        btnMDAccess.Visible = Selat.bMDAD

        ' IActive must be 1 before Resize_Redraw, which otherwise returns at once.
        IActive = 1
        Resize_Redraw()
        LoadAvl()
        LoadSel()

        bLoaded = True

    End Sub

#End Region

#Region " Form1 Closing "

    Private Sub SelMenuS_Closing(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' ***** This procedure clears the listbox objects and nulls form objects before closing.

        Dim Cancel As Short = eventArgs.Cancel

        lbSel.Items.Clear()
        lbAvl.Items.Clear()
        lvAvl.Items.Clear()

        PNodes = Nothing
        tvAvl.SelectedNode = Nothing ' Mono collapses a selected node it removes, which would run tvAvl_Collapse
        tvAvl.Nodes.Clear()

        ' return unload value
        If SelAts IsNot Nothing Then
            For Each Selat In SelAts
                ' Hierarchy info is written for each table that asks for it, whichever button
                ' closed the form.
                If Selat.bSaveHierInfo Then Selat.WritHierF()
            Next
        Else
            If Selat IsNot Nothing AndAlso Selat.bSaveHierInfo Then Selat.WritHierF()
        End If

        ' Cancel is read and written back unchanged (True becomes -1 and back again), so this
        ' handler never stops the close.
        eventArgs.Cancel = Cancel

    End Sub

#End Region

#Region " Form1 Resize "

    Private Sub SelMenuS_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        ' ***** This procedure makes calls adjusting control size;
        ' ***** reloading tree view, icons & list boxes.
        Resize_Redraw()

    End Sub

#End Region

#Region " Middle Frame (Buttons Frame ) "

    Private Sub frmMid_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles frmMid.DragDrop
        'dragdrop event occurs when a drag and drop operation is completed
        'first, see if a drag operation was in progress
        If IFrm2Drag Then
            ' e.X is a screen coordinate, and the form's Left is subtracted from it.
            frmMid.Left = e.X - Left
            ' IFrm2Set = 1 makes OrgSelCtls keep this position instead of centering the frame
            ' again.
            IFrm2Set = 1
            OrgSelCtls()
            IFrm2Drag = 0

        End If
        ' ***** Moves Middle Frame
    End Sub

    Private Sub frmMid_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles frmMid.MouseDown
        ' **** MouseDown event occurs when user presses a mouse button
        IFrm2Drag = 1
        ' The drop lands on whichever control is under the pointer, and each of their DragDrop
        ' handlers checks IFrm2Drag.
        frmMid.DoDragDrop(frmMid.Location.X, DragDropEffects.Move)
    End Sub

    Private Sub frmMid_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles frmMid.MouseUp
        ' **** MouseUp event occurs when user releases mouse button
    End Sub

    Private Sub frmMid_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles frmMid.DragEnter
        ' ***** DragEnter event occurs when an object is dropped onto a control
        Drag_Enter(e)
    End Sub

#End Region

#Region " ListBox Clicks  & More ( lbAvl ) "

    Private Sub lbAvl_MouseDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAvl.MouseDown
        'MouseDown event occurs when user presses a mouse button
        IMouseDown = 1
        XMousePos = e.X
    End Sub

    Private Sub lbAvl_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lbAvl.Enter
        ' While a drag from the selected side is under way, entering here leaves ISelMode at 1, so
        ' the drop still removes.
        If IDragSel = 0 Then
            ISelMode = 0
            cmdSel.Text = "&Select->"
            cmdSelAll.Text = "Select &All"

        End If
    End Sub

    Private Sub lbAvl_MouseMove(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbAvl.MouseMove
        'MouseMove event occurs repeatedly as user moves pointer over control

        Dim Shift As Short = CShort(CInt(Control.ModifierKeys) \ 65536)
        ' Keys.Shift is &H10000, so dividing the modifier bits by 65536 gives 1 only when Shift is
        ' the only modifier held; Shift+Ctrl gives 3. A drag starts on Shift, or on a move of more
        ' than 10 pixels to the right of where the button went down.
        If (IMouseDown And (Shift = 1 Or e.X > XMousePos + (5 * 2))) Then

            If IDragAvl = 0 Then
                ' IDragAvl stays 1 until MouseUp or a drop handler clears it, so one press starts
                ' at most one drag. The drop handlers read it to tell an add from a frame move.
                IDragAvl = 1
                ' The drop handlers do not read this payload. They act on IDragAvl, ISelMode and
                ' the highlighted rows.
                lvAvl.DoDragDrop(lvAvl.SelectedItems, DragDropEffects.Move)
            End If
        End If
    End Sub

    Private Sub lbAvl_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lbAvl.MouseUp
        'MouseUp event occurs when user releases mouse button

        IMouseDown = 0
        IDragAvl = 0
    End Sub

    Private Sub lbAvl_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lbAvl.DoubleClick
        'DoubleClick occurs when user presses and releases a mouse button and then presses and releases it again Over an object.
        SelButton()
    End Sub

    Private Sub lbAvl_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbAvl.DragDrop
        ' ***** DragDrop event occurs when a drag and drop operation is completed

        'first, see if a drag operation was in progress
        If IDragSel Then
            ' A drag from the selected side dropped here removes the highlighted selections, but
            ' only while ISelMode is 1.
            If ISelMode = 1 Then SelButton()
            IDragSel = 0
            IMouseDown = 0
        ElseIf IFrm2Drag > 0 Then
            ' ***** Move form2 back
            frmMid.Left = e.X - Left
            IFrm2Set = 1
            OrgSelCtls()
            IFrm2Drag = 0
        End If
    End Sub

    Private Sub lbAvl_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbAvl.DragEnter
        ' ***** Changes the picture to the no drop icon.
        Drag_Enter(e)
    End Sub

#End Region

#Region " List View Clicks  & More (lvAvl) "

    Private Sub lvAvl_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvAvl.DoubleClick

        'DoubleClick occurs when user presses and releases a mouse button and then presses and releases it again Over an object.
        SelButton()
    End Sub

    Private Sub lvAvl_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvAvl.DragDrop

        ' ***** DragDrop event occurs when a drag and drop operation is completed

        'first, see if a drag operation was in progress
        If IDragSel Then
            If ISelMode = 1 Then SelButton()
            IDragSel = 0
            IMouseDown = 0
        ElseIf IFrm2Drag Then
            ' ***** Resets frmMid position to top left of screen form
            frmMid.Left = e.X - Left
            IFrm2Set = 1
            OrgSelCtls()
            IFrm2Drag = 0
        End If

    End Sub

    Private Sub lvAvl_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvAvl.Enter
        'Enter event occurs when the control gets the input focus

        If IDragSel = 0 Then
            ISelMode = 0
            cmdSel.Text = "&Select->"
            cmdSelAll.Text = "Select &All"
        End If
    End Sub

    Private Sub lvAvl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvAvl.MouseDown

        'MouseDown event occurs when user presses a mouse button
        IMouseDown = 1
        XMousePos = e.X

    End Sub

    Private Sub lvAvl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvAvl.MouseMove

        'MouseMove event occurs repeatedly as user moves pointer over control

        If (IMouseDown And (e.X > XMousePos + (5 * 2))) Then

            If IDragAvl = 0 Then
                IDragAvl = 1
                lvAvl.DoDragDrop(lvAvl.SelectedItems, DragDropEffects.Move)
            End If
        End If

    End Sub

    Private Sub lvAvl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvAvl.MouseUp

        'MouseUp event occurs when user releases mouse button
        IMouseDown = 0
        IDragAvl = 0

    End Sub

    Private Sub lvAvl_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvAvl.ItemCheck
        'First Handle the double click.
        If bAddCheckHandle = False Then Exit Sub

        Dim IPos As Integer
        ' ItemCheck fires before the state changes, so CurrentValue is the old state. lvAvl rows
        ' are loaded in Selat.ISel order, so row e.Index is element ISel(e.Index + 1). Adds that
        ' clear bAddCheckHandle are ignored above.
        If e.CurrentValue = CheckState.Unchecked And e.NewValue = CheckState.Checked Then
            GetSelAddPos(IPos)
            AddSelection(Selat.ISel(e.Index + 1), IPos, True)
        ElseIf e.CurrentValue = CheckState.Checked And e.NewValue = CheckState.Unchecked Then
            Dim strVar As String
            ' Both lists tag rows "ID" & element number, so the tag finds the same element in
            ' lvSel. Its row index + 1 is its position in Ise.
            strVar = sender.Items(e.Index).tag
            For Each lItem In lvSel.Items
                If lItem.Tag = strVar Then
                    Selat.RemSel((lItem.Index + 1))
                    lItem.Remove()
                    Exit For
                End If
            Next
        End If
        Update_Info()
    End Sub

    Private Sub lvAvl_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvAvl.DragEnter
        ' ***** Changes the picture to the no drop icon.
        Drag_Enter(e)
    End Sub

#End Region

#Region " Tree View Clicks & More ( tvAvl ) "

    Private Sub tvAvl_Collapse(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvAvl.AfterCollapse
        If Selat.ISepNodesLeaves Then
            If e.Node.IsSelected Then
                SetLastNode(e.Node)
            End If
        End If
        ' Image 0 marks a closed group node and image 1 an open one.
        e.Node.ImageIndex = 0
    End Sub

    Private Sub tvAvl_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tvAvl.DoubleClick
        'DoubleClick occurs when user presses and releases a mouse button and then presses and releases it again Over an object.
        SelButton()
    End Sub

    Private Sub tvAvl_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvAvl.DragDrop

        ' ***** DragDrop event occurs when a drag and drop operation is completed

        'first, see if a drag operation was in progress
        If IDragSel Then
            If ISelMode = 1 Then SelButton()
            IDragSel = 0
            IMouseDown = 0

        ElseIf IFrm2Drag Then
            ' ***** Resets frmMid position to top left of screen form
            frmMid.Left = e.X - Left
            IFrm2Set = 1
            ISplt2Set = 0
            OrgSelCtls()
            IFrm2Drag = 0
        ElseIf ISplt2Drag Then
            ' ***** Resets Splitter position
            Splt.Left = (e.X - (Me.Left + 2 * frmAvl.Left))
            ' ISplt2Set = 1 keeps OrgSelCtls from putting the splitter back at half width.
            ISplt2Set = 1
            OrgSelCtls()
            ISplt2Drag = 0
        End If

    End Sub

    Private Sub tvAvl_Expand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvAvl.BeforeExpand
        Cursor.Current = Cursors.WaitCursor
        ' Children are built on demand just before the node opens.
        Expand(e.Node, 0)
        e.Node.ImageIndex = 1
        SetLastNode(e.Node)
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub tvAvl_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tvAvl.Enter
        'Enter event occurs when the control gets the input focus

        If IDragSel = 0 Then
            ISelMode = 0
            cmdSel.Text = "&Select->"
            cmdSelAll.Text = "Select &All"
        End If

    End Sub

    Private Sub tvAvl_MouseDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvAvl.MouseDown
        ' **** MouseDown event occurs when user presses a mouse button
        Dim lastNode As Windows.Forms.TreeNode = tvAvl.GetNodeAt(e.X, e.Y)
        ' Selecting the node under the pointer first makes the drag carry it and SelButton act on
        ' it.
        If lastNode IsNot Nothing Then SetLastNode(lastNode)
        IMouseDown = 1
        XMousePos = e.X
    End Sub

    Private Sub tvAvl_MouseMove(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvAvl.MouseMove
        'MouseMove event occurs repeatedly as user moves pointer over control
        Dim Shift As Short = CShort(CInt(Control.ModifierKeys) \ 65536)
        If (IMouseDown And (Shift = 1 Or e.X > XMousePos + (5 * 2))) Then

            If IDragAvl = 0 Then
                IDragAvl = 1
                tvAvl.DoDragDrop(tvAvl.SelectedNode, DragDropEffects.Move)
            End If
        End If
    End Sub

    Private Sub tvAvl_MouseUp(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvAvl.MouseUp
        'MouseUp event occurs when user releases mouse button
        IMouseDown = 0
        IDragAvl = 0
    End Sub

    Private Sub tvAvl_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvAvl.DragEnter
        ' ***** Changes the picture to the no drop icon.
        Drag_Enter(e)
    End Sub

#End Region

#Region " List View With Tree Clicks & More ( lsvAvlwTv ) "

    Private Sub lvAvlwTv_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvAvlwTv.DoubleClick
        'DoubleClick occurs when user presses and releases a mouse button and then presses and releases it again Over an object.
        SelButton_NoCheck()
        blvAvlwTv_DoubleClick = False
    End Sub

    Private Sub lvAvlwTv_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvAvlwTv.DragDrop

        ' ***** DragDrop event occurs when a drag and drop operation is completed
        'first, see if a drag operation was in progress
        If IDragSel Then
            If ISelMode = 1 Then SelButton()
            IDragSel = 0
            IMouseDown = 0

        ElseIf IFrm2Drag Then
            ' ***** Move frmMid back 
            frmMid.Left = e.X - Left
            IFrm2Set = 1
            OrgSelCtls()
            IFrm2Drag = 0
        ElseIf ISplt2Drag Then
            ' ***** Move Splt back
            Splt.Left = (e.X - (Me.Left + 2 * frmAvl.Left))
            ISplt2Set = 1
            OrgSelCtls()
            ISplt2Drag = 0
        End If
    End Sub

    Private Sub lvAvlwTv_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvAvlwTv.Enter
        If IDragSel = 0 Then
            ISelMode = 0
            cmdSel.Text = "&Select->"
            cmdSelAll.Text = "Select &All"
            ' Clearing the tree selection makes SelButton take its elements from lvAvlwTv.
            tvAvl.SelectedNode = Nothing
        End If
    End Sub

    Private Sub lvAvlwTv_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lvAvlwTv.ItemChecked
        ' *****  four lines handle a second click. 
        If blvAvlwTv_DoubleClick Then Exit Sub
        If bAddCheckHandle = False Then Exit Sub
        If blvAvlwTv_ItemCheck = False Then Exit Sub
        SelButton_NoCheck()
        blvAvlwTv_ItemCheck = False
    End Sub

    Private Sub lvAvlwTv_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvAvlwTv.MouseDown

        'MouseDown event occurs when user presses a mouse button
        IMouseDown = 1
        XMousePos = e.X
        ' Remembers whether this press was the second of a double click. lvAvlwTv_ItemChecked
        ' ignores check changes while it is set, and lvAvlwTv_DblClick clears it.
        blvAvlwTv_DoubleClick = IIf(e.Clicks.Equals(2), True, False)

    End Sub

    Private Sub lvAvlwTv_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvAvlwTv.MouseMove

        'MouseMove event occurs repeatedly as user moves pointer over control

        If IMouseDown And e.X > XMousePos + 5 * 2 Then
            If IDragAvl = 0 Then
                IDragAvl = 1
                lvAvlwTv.DoDragDrop(lvAvlwTv.SelectedItems, DragDropEffects.Move)
            End If
        End If
    End Sub

    Private Sub lvAvlwTv_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvAvlwTv.MouseUp

        'MouseUp event occurs when user releases mouse button
        IMouseDown = 0
        IDragAvl = 0

    End Sub

    Private Sub lvAvlwTv_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvAvlwTv.DragEnter
        Drag_Enter(e)
    End Sub

    Private Sub lvAvlwTv_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvAvlwTv.ItemCheck
        ' ***** This Handles the first click, bAddCheckHandle handles both a second click and
        ' ***** a binary add of all the Lvitems, lvAvlwTV.
        lvAvlwTv_Item_Index = e.Index
        If bAddCheckHandle = False Then Exit Sub
        If e.CurrentValue = CheckState.Unchecked And e.NewValue = CheckState.Checked Then
            ' Checking only sets a flag here. ItemChecked, which runs after the state has changed,
            ' does the selection through SelButton_NoCheck.
            blvAvlwTv_ItemCheck = True
        ElseIf e.CurrentValue = CheckState.Checked And e.NewValue = CheckState.Unchecked Then
            Dim strVar As String
            strVar = sender.Items(e.Index).tag 'has to be "ID"&ele#. If not I have a bug.
            Dim Num As Integer
            ' Tags are "ID" followed by the number; Substring(2) drops the prefix.
            Num = System.Convert.ToInt32(strVar.Substring(2))
            ' ***** Deal with binary tree.
            Dim I As Integer

            For I = 1 To Nse
                If Ise(I) = Num Then
                    Selat.RemSel(I)
                    ' Row I - 1 of the selected control holds Ise(I), so the same index removes it
                    ' from whichever control is in use.
                    If Selat.ILVAvail Then lvSel.Items(I - 1).Remove() Else lbSel.Items.RemoveAt(I - 1)
                    Exit For
                End If
            Next

            Update_Info()
        End If

    End Sub

#End Region

#Region " List box Clicks & more (lbSel) "

    Private Sub lbSel_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lbSel.DoubleClick
        'DoubleClick occurs when user presses and releases a mouse button and then presses and releases it again Over an object.
        SelButton()
    End Sub

    Private Sub lbSel_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbSel.DragDrop

        Dim I As Integer, INewPos As Integer, NewEle As Integer, ITemp As Integer, Tmp() As Integer

        If IDragAvl Then
            If ISelMode = 0 Then
                SelButton()
                IDragAvl = 0
            Else

                ' Row under the drop point, counted from 1. A drop below the last row becomes Nse
                ' + 1, so the moved items go to the end.
                INewPos = (e.Y - lbSel.Top) \ lbSel.ItemHeight + 1
                If INewPos > lbSel.Items.Count Then INewPos = lbSel.Items.Count + 1
                'Save selected items
                NewEle = 0
                For I = 1 To lbSel.Items.Count
                    If lbSel.GetSelected(I - 1) Then NewEle = NewEle + 1
                Next
                ReDim Tmp(NewEle + Nse)

                'remove from list (but don't shift items up yet)
                NewEle = 0
                ' Moved elements go to Tmp in list order and leave a 0 in Ise. Unmoved elements at
                ' or after the drop row are negated so they can be told apart from those before
                ' it. Example: Ise = a,b,c,d,e with b and d highlighted and a drop on row 4 gives
                ' Tmp = b,d and Ise = a,0,c,0,-e.
                For I = 1 To Nse
                    If lbSel.GetSelected(I - 1) Then
                        NewEle = NewEle + 1
                        Tmp(NewEle) = Ise(I)
                        Ise(I) = 0
                    ElseIf I >= INewPos Then
                        Ise(I) = -Ise(I)
                    End If
                Next I
                'shift items up to fill holes left by items removed
                For I = 1 To INewPos - 1
                    ' The loop's upper bound is fixed when the loop starts, so lowering INewPos
                    ' here does not shorten it. Each hole before the drop row moves the target up
                    ' one; in the example INewPos goes from 4 to 3.
                    If Ise(I) = 0 Then
                        INewPos = INewPos - 1
                    End If
                Next

                'now remove from listbox
                ITemp = NewEle
                ' Removing from the end keeps the indices of rows not yet visited valid.
                For I = Nse To 1 Step -1
                    If Ise(I) = 0 Then lbSel.Items.RemoveAt(I - 1)
                Next
                'now add back to listbox
                For I = ITemp To 1 Step -1
                    ' Inserting in reverse at one index keeps the moved items in their original
                    ' order. The example list becomes a,c,b,d,e.
                    lbSel.Items.Insert(INewPos - 1, Selat.Display(Tmp(I)))
                Next
                'Now reorder Selat.ISel.
                For I = 1 To Nse
                    ' The negated elements are appended to Tmp after the moved ones, so Tmp
                    ' becomes b,d,e.
                    If Ise(I) < 0 Then
                        NewEle = NewEle + 1
                        Tmp(NewEle) = Math.Abs(Ise(I)) 'save old item number
                    End If
                Next
                'shift items up to fill holes
                ITemp = 0
                ' Compacts the unmoved elements that were before the drop row to the front: a,c.
                For I = 1 To Nse
                    If Ise(I) > 0 Then
                        ITemp = ITemp + 1
                        Ise(ITemp) = Ise(I)
                    End If
                Next
                'now put them back in selat.ISel
                For I = 1 To NewEle
                    ' Appending Tmp gives a,c,b,d,e, the same order as the list box.
                    ITemp = ITemp + 1
                    Ise(ITemp) = Tmp(I)
                Next
            End If
            IDragAvl = 0
            IMouseDown = 0
        ElseIf IFrm2Drag Then
            ' ***** Set left position of form2
            frmMid.Left = e.X - Left
            IFrm2Set = 1
            OrgSelCtls()
            IFrm2Drag = 0
        End If
    End Sub

    Private Sub lbSel_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lbSel.Enter

        ' While a drag from the available side is under way, ISelMode stays 0, so a drop here adds
        ' instead of reordering.
        If IDragAvl = 0 Then
            ISelMode = 1
            cmdSel.Text = "<-Re&move"
            cmdSelAll.Text = "Remove&All"
        End If

    End Sub

    Private Sub lbSel_MouseMove(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSel.MouseMove
        'MouseMove event occurs repeatedly as user moves pointer over control
        Dim Shift As Short = CShort(CInt(Control.ModifierKeys) \ 65536)
        ' On the selected side a drag starts on a move of more than 10 pixels to the left, toward
        ' the available side.
        If (IMouseDown And (Shift = 1 Or e.X < XMousePos - 5 * 2)) Then

            If IDragSel = 0 Then
                IDragSel = 1
                lbSel.DoDragDrop(lbSel.SelectedItems, DragDropEffects.Move)
            End If
        End If

    End Sub

    Private Sub lbSel_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lbSel.MouseUp
        'MouseUp event occurs when user releases mouse button

        IMouseDown = 0
        IDragSel = 0
    End Sub

    Private Sub lbSel_MouseDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbSel.MouseDown
        'MouseDown event occurs when user presses a mouse button
        IMouseDown = 1
        XMousePos = e.X
    End Sub

    Private Sub lbSel_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbSel.DragEnter
        ' ***** Changes the picture to the no drop icon.
        Drag_Enter(e)
    End Sub

#End Region

#Region " List View  Clicks & more (lvwSel) "

    Private Sub lvSel_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvSel.DragDrop

        Dim I As Integer, INewPos As Integer, NewEle As Integer, ITemp As Integer, Tmp() As Integer
        If IDragAvl Then
            If ISelMode = 0 Then
                SelButton()
                IDragAvl = 0
            Else
                ' The first row's height stands for every row, so lvSel must hold at least one
                ' item here.
                INewPos = e.Y \ lvSel.Items(0).GetBounds(ItemBoundsPortion.Entire).Height
                If INewPos > lvSel.Items.Count Then INewPos = lvSel.Items.Count + 1
                'Save selected items
                NewEle = 0
                For I = 1 To lvSel.Items.Count
                    If lvSel.Items(I - 1).Selected Then NewEle = NewEle + 1
                Next
                ReDim Tmp(NewEle + Nse)

                'remove from list (but don't shift items up yet)
                NewEle = 0
                ' Same marking as in lbSel_DragDrop: moved elements go to Tmp and become 0, and
                ' later unmoved ones are negated.
                For I = 1 To Nse
                    If lvSel.Items(I - 1).Selected Then
                        NewEle = NewEle + 1
                        Tmp(NewEle) = Ise(I)
                        Ise(I) = 0
                    ElseIf I >= INewPos Then
                        Ise(I) = -Ise(I)
                    End If
                Next I
                'shift items up to fill holes left by items removed
                For I = 1 To INewPos - 1
                    If Ise(I) = 0 Then
                        INewPos = INewPos - 1
                    End If
                Next

                'now remove from lvSel
                ITemp = NewEle
                For I = Nse To 1 Step -1
                    If Ise(I) = 0 Then lvSel.Items(I - 1).Remove()
                Next
                'now add back to lvSel
                For I = ITemp To 1 Step -1
                    ' As in lbSel_DragDrop: inserted in reverse at one index, in Ise's new order.
                    lItem = lvSel.Items.Insert(INewPos - 1, Selat.Display(Tmp(I)))
                    lItem.Text = Selat.GetAtDesc(Tmp(I), Selat.IAtrDspP(1))
                    ' Image 3 and the "ID" & number tag match what CreateLVItemforIEle gives
                    ' element rows, so lvAvl_ItemCheck can find the row by its tag.
                    lItem.ImageIndex = 3
                    lItem.Tag = "ID" & Tmp(I)  'It would be nice to code this.
                Next

                'Now reorder Selat.ISel.
                For I = 1 To Nse
                    If Ise(I) < 0 Then
                        NewEle = NewEle + 1
                        Tmp(NewEle) = Math.Abs(Ise(I)) 'save old item number
                    End If
                Next
                'shift items up to fill holes
                ITemp = 0
                For I = 1 To Nse
                    If Ise(I) > 0 Then
                        ITemp = ITemp + 1
                        Ise(ITemp) = Ise(I)
                    End If
                Next
                'now put them back in selat.ISel
                For I = 1 To NewEle
                    ITemp = ITemp + 1
                    Ise(ITemp) = Tmp(I)
                Next
            End If
            IDragAvl = 0
            IMouseDown = 0
        ElseIf IFrm2Drag Then
            ' ***** Set left position of form2
            frmMid.Left = e.X - Left
            IFrm2Set = 1
            OrgSelCtls()
            IFrm2Drag = 0
        End If
    End Sub

    Private Sub lvSel_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvSel.Enter

        If IDragAvl = 0 Then
            IMouseDown = 0
            SetRemove()
        End If
    End Sub
    Private Sub lvSel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvSel.Click, lvSel.SelectedIndexChanged
        SetRemove()
    End Sub

    Private Sub SetRemove()
        ISelMode = 1
        cmdSel.Text = "<-Re&move"
        cmdSelAll.Text = "Remove&All"
    End Sub
    Private Sub lvSel_MouseDownEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvSel.MouseDown
        'MouseDown event occurs when user presses a mouse button
        IMouseDown = 1
        XMousePos = e.X
        bLVSel_DoubleClick = IIf(e.Clicks.Equals(2), True, False)
    End Sub

    Private Sub lvSel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvSel.MouseMove
        'MouseMove event occurs repeatedly as user moves pointer over control
        If IMouseDown = 1 And e.X < XMousePos - 5 * 2 Then
            If IDragSel = 0 Then
                IDragSel = 1
                lvSel.DoDragDrop(lvSel.SelectedItems, DragDropEffects.Move)
            End If
        End If
    End Sub

    Private Sub lvSel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvSel.MouseUp
        'MouseUp event occurs when user releases mouse button

        IMouseDown = 0
        IDragSel = 0
    End Sub

    Private Sub lvSel_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvSel.DragEnter
        Drag_Enter(e)
    End Sub

    Private Sub lvSel_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lvSel.ItemChecked
        If bLVSel_DoubleClick Then Exit Sub
        If bAddCheckHandle = False Then Exit Sub
        If bLVSel_ItemCheck = False Then Exit Sub
        SelButton_NoCheck()
        bLVSel_ItemCheck = False
    End Sub

    Private Sub lvSel_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvSel.ItemCheck
        ' Set before the check state changes. lvSel_ItemChecked acts on it only after the change
        ' and then clears it.
        bLVSel_ItemCheck = True
    End Sub

    Private Sub lvSel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvSel.DoubleClick
        SelButton_NoCheck()
        bLVSel_DoubleClick = False
    End Sub
#End Region

#Region " Methods"

    Public Sub LoadAvl()
        Cursor.Current = Cursors.WaitCursor
        ' Group rows of lvAvlwTv get keys above NElmt, so they never collide with element numbers
        ' used as keys.
        LVwTVNode_Key = Selat.NElmt + 1
        If Selat.NAvl > 0 Then

            If Selat.IHierOn Then
                Selat.CreatePartHier()
                ' CreatePartHier can turn the hierarchy off.
                If Selat.IHierOn = 0 Then
                    MsgBox("Please specify the Hierarchical Organization.", MsgBoxStyle.Information, "No Organization specified")
                End If
            End If


            ' ***** Removes lbAvl text and resets chkHier value

            InCode = 1
            ' InCode = 1 keeps chkHier_CheckStateChanged from toggling IHierOn and reloading while
            ' the box is set from code.
            chkHier.CheckState = CType(Selat.IHierOn, System.Windows.Forms.CheckState)
            InCode = 0

            ' ***** CreatePartHier object must be run before this routine.
            If Selat.IHierOn Then
                Dim tmpNode As System.Windows.Forms.TreeNode
                ' The tree and lists are rebuilt only when empty. Callers run ClearTree first to
                ' force a reload.
                If tvAvl.Nodes.Count = 0 Then
                    Label3.Text = "Loading Treeview..."
                    Label3.Refresh()
                    TVNode_Key = Selat.NElmt + 1
                    Dim tmpPnode As clsPNode


                    tmpNode = tvAvl.Nodes.Add("All " & GenSubs.GSubs.Plrl(Selat.Desc))
                    tmpNode.ImageIndex = 0

                    ' The root takes key NElmt + 1 and other group nodes count up from there in
                    ' CreateTNode, so keys up to NElmt always mean elements.
                    tmpNode.Tag = "ID" & TVNode_Key.ToString()
                    tmpPnode = CreatePNode(0, 0, 0, 0, Nothing)
                    PNodes.Add(tmpPnode, tmpNode.Tag.ToString())
                    ' A placeholder child makes the root expandable. Expand removes it before
                    ' building the real children.
                    CreateTNode(tmpNode, 1, 1, 0, "FalseChild 1", 1)
                    Selat.SortIAvl()
                    tmpNode.Expand()
                Else
                    tmpNode = tvAvl.TopNode
                End If
            Else

                If Selat.ILVAvail Then

                    If lvAvl.Items.Count = 0 Then
                        Dim LvItems() As System.Windows.Forms.ListViewItem
                        Dim I As Integer
                        ProgressBarSetup(Selat.NAvl)
                        lvAvl.Items.Clear()
                        MakeLVHeading(Selat.NAtrSrt, lvAvl)
                        ReDim LvItems(Selat.NAvl - 1)
                        For I = 1 To Selat.NAvl
                            LvItems(I - 1) = CreateLVItemforIEle(Selat.ISel(I))
                            If Selat.IseF(Selat.ISel(I)) Then LvItems(I - 1).Checked = True
                            ProgressBar1.Value = I
                        Next I
                        AddLvItemsNoCheck(lvAvl, LvItems)
                    End If
                Else
                    If lbAvl.Items.Count = 0 Then
                        MaxTitWid = 0
                        Dim g As Graphics
                        g = lbAvl.CreateGraphics
                        Dim sLBString As String
                        Dim LBWidth As Integer
                        Dim I As Integer
                        ProgressBarSetup(Selat.NAvl)
                        For I = 1 To Selat.NAvl
                            sLBString = Selat.Display(Selat.ISel(I))
                            lbAvl.Items.Add(sLBString)
                            ' MaxTitWid is the widest title in pixels. SetHorzScl uses it as the
                            ' horizontal scroll extent of the list boxes.
                            LBWidth = g.MeasureString(lbAvl.Items.Item(I - 1).ToString(), lbAvl.Font).Width
                            If LBWidth > MaxTitWid Then MaxTitWid = LBWidth
                            ProgressBar1.Value = I
                        Next I
                    End If
                End If

            End If

        End If
        SelHeadingList1()
        SetHorzScl()
        Update_Info()
        ProgressBar1.Visible = False
        Cursor.Current = Cursors.Default
        Refresh()
    End Sub

    Public Sub Expand(ByRef Node As System.Windows.Forms.TreeNode, ByRef IFullExpand As Integer)

        ' ***** This procedure expands the treeview with all of the child 
        ' ***** nodes below the specified Node.

        Dim ILev As Integer
        ' Indexed by level; GetParents fills each level with that ancestor's ParentIndex.
        Dim IParent_inx(Selat.NAtFlds + 1) As Integer
        Dim Pnode As clsPNode
        Pnode = PNodes.Item(Node.Tag.ToString())
        If Pnode.IExpanded Or Pnode.Leaf Then Exit Sub
        ' A node not yet expanded has only the placeholder from CreateTNode as its child. It is
        ' dropped from both the tree and PNodes.
        If Node.GetNodeCount(False) Then
            PNodes.Remove(Node.FirstNode.Tag)
            Node.FirstNode.Remove()
        End If

        GetParents(Node, IParent_inx, ILev)

        ' ***** Creates All child nodes below the Parent Node.
        If ILev <= Selat.NHicLev Then Selat.PartHier(Node, IParent_inx, ILev + 1, IFullExpand, 1)
        tvAvl.Refresh()

    End Sub

    Function CreateTNode(ByRef ParentNode As System.Windows.Forms.TreeNode, ByRef ILev As Integer, _
    ByRef Leaf As Integer, ByRef IEleNum As Integer, ByRef strTitle As String, _
    ByRef ParentIndex As Integer) As System.Windows.Forms.TreeNode
        Dim NewNode As System.Windows.Forms.TreeNode, Pnode As clsPNode
        Dim NKey As String
        NewNode = ParentNode.Nodes.Add(strTitle)
        ' Elements are keyed by their own number and group nodes by the next TVNode_Key.
        ' Collection.Add throws on a duplicate key, so an element may appear only once in the
        ' tree.
        If Leaf And IEleNum > 0 Then
            NKey = "ID" & CStr(IEleNum)
            NewNode.ImageIndex = 3
        Else
            TVNode_Key = TVNode_Key + 1
            NKey = "ID" & TVNode_Key.ToString()
            NewNode.ImageIndex = 0
        End If
        NewNode.Tag = NKey
        Pnode = CreatePNode(ILev, Leaf, IEleNum, ParentIndex, NewNode)
        PNodes.Add(Pnode, NKey)
        CreateTNode = NewNode

    End Function
    Function CreatePNode(ByRef ILev As Integer, ByRef Leaf As Integer, ByRef IEleNum As Integer, _
       ByRef ParentIndex As Integer, ByRef ParentNode As System.Windows.Forms.TreeNode) As clsPNode
        Dim PNode As New clsPNode

        PNode.Level = ILev
        PNode.Leaf = Leaf
        PNode.Ele = IEleNum
        PNode.IExpanded = False
        PNode.ParentIndex = ParentIndex
        PNode.ParentNode = ParentNode
        CreatePNode = PNode

    End Function
    Sub CreateLVwTVNode(ByRef ILev As Integer, ByRef Leaf As Integer, ByRef IEleNum As Integer, _
       ByRef ParentKey As String, ByVal ParentNode As System.Windows.Forms.TreeNode, ByVal bAddCheck As Boolean)
        Dim tmpLvItem As System.Windows.Forms.ListViewItem
        Dim tmpPnode As clsPNode
        If Leaf Then
            tmpLvItem = CreateLVItemforIEle(IEleNum)
            If bAddCheck And Selat.IseF(IEleNum) Then tmpLvItem.Checked = True
            tmpLvItem.Tag = "ID" & IEleNum.ToString()
        Else
            tmpLvItem = New System.Windows.Forms.ListViewItem(Selat.AtDesc(IEleNum, Selat.IAtrSrtP(ILev), 0), 0)
            LVwTVNode_Key = LVwTVNode_Key + 1
            tmpLvItem.Tag = "ID" & LVwTVNode_Key.ToString()
        End If

        AddLvItemNoCheck(lvAvlwTv, tmpLvItem)
        ' The digits of ParentKey after "ID" become ParentIndex. LVPnodes is keyed by the item's
        ' tag, as PNodes is.
        tmpPnode = CreatePNode(ILev, Leaf, IEleNum, Val(ParentKey.Substring(2)), ParentNode)
        LVPnodes.Add(tmpPnode, CType(tmpLvItem.Tag, String))

    End Sub
    Sub MakeLVHeading(ByRef ILev As Integer, ByRef lv As System.Windows.Forms.ListView)
        ' ***** This procedure sets the heading captions for the list view  object.
        ' ***** It calls functions to sort the Selat.ISel and lvItems objects.

        Dim J As Integer
        Dim Wdth() As Integer
        Dim lvHC As System.Windows.Forms.ColumnHeader
        ReDim Wdth(Selat.NAtrDsp)

        lv.Columns.Clear()

        ' At the deepest sort level there is one column per display attribute; at a higher level,
        ' only that level's sort attribute. Widths start at 0 and are fitted to the headers below.
        If ILev = Selat.NAtrSrt Then
            For J = 1 To Selat.NAtrDsp
                lv.Columns.Add(Selat.AtFldTit(Selat.IAtrDspP(J)), Wdth(J), HorizontalAlignment.Left)
            Next

        Else
            lvHC = lv.Columns.Add(Selat.AtFldTit(Selat.IAtrSrtP(ILev)), -2, HorizontalAlignment.Left)
        End If
        lv.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

    End Sub

    ''' <summary>
    ''' Does nothing while IActive is 0, which holds until Load has set Selat and while a search or
    ''' organize dialog is open.
    ''' </summary>
    Private Sub Resize_Redraw()

        ' ***** This procedure adjusts the position and size of the buttons
        ' ***** According to how the user resizes the form1 objects.

        ' ***** Exit if form is not active.
        If IActive <> 1 Then Exit Sub

        ' ***** Dimension Variables
        Dim I, ITop, Margin As Integer

        ' ***** Define margin of controls based on form1 height size.
        Margin = 0.025 * frmMain.Height
        ' Margin is 2.5% of frmMain's height, rounded to an Integer: 439 gives 11, and then I = 5.
        I = Margin \ 2

        ' ***** Set position for when form1 is resized.
        TabStrip1.SetBounds(Me.ClientRectangle.Left, Me.ClientRectangle.Top, Me.ClientRectangle.Width, Me.ClientRectangle.Height)
        ITop = 0
        If TabStrip1.Controls.Count > 0 Then
            ' With tabs (several tables), frmMain starts below the tab headers; without tabs it
            ' fills the client area.
            ITop = TabStrip1.GetTabRect(0).Height
        End If
        frmMain.SetBounds(0, ITop, TabStrip1.Width, TabStrip1.Height - ITop)
        frmMain.BringToFront()

        OrgSelCtls()
        ' ***** Set position & size for buttons
        Dim I1 As Integer = 2 + Selat.IHelpOn
        ' Centers the buttons: with width 611, button width 69, I = 5 and IHelpOn = 0, Left = (611
        ' - 143) \ 2 = 234.
        btnOK.Left = ((frmMain.Width - (I1 * btnOK.Width + (I1 - 1) * I)) \ 2)
        btnCancel.Left = btnOK.Left + btnOK.Width + I
        btnHelp.Left = btnCancel.Left + btnOK.Width + I
        ProgressBar1.Left = 0
        ProgressBar1.Width = frmMain.Width
        ProgressBar1.Top = 0
        ProgressBar1.Height = Margin

        SetHorzScl()

    End Sub

    Private Sub ReOrganize()

        Dim IRtn As Integer
        SetSel(0)
        HierSetup(IRtn)
        ' IRtn = 1 means the organize dialog was cancelled.
        If IRtn = 1 Then
            Exit Sub
        End If
        If Selat.IChanged Then
            SelMenuS_Resize(Me, New System.EventArgs())
            ClearTree()
            LoadSel()
        End If
        LoadAvl()


    End Sub

    Private Sub SetSel(ByRef IRtNum As Integer)
        Cursor.Current = Cursors.WaitCursor
        If IRtNum > 0 Then
            Selat.Unload_Renamed(0)
            Me.Close()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub SetHorzScl()

        ' ***** This procedure is called by the resize event in Form1
        ' ***** to set the ListBox and ListView horizontal scroll
        ' ***** according to the largest title in the list.

        If IActive = 0 Then Exit Sub
        If Selat.ILVAvail = 0 Then lbSel.HorizontalExtent = MaxTitWid
        If Selat.IHierOn = 0 And Selat.ILVAvail = 0 Then
            lbAvl.HorizontalExtent = MaxTitWid
        Else
            If Selat.ISepNodesLeaves Then
                lvAvlwTv.Focus()
            Else
                tvAvl.Focus()
            End If
        End If

        Refresh()

    End Sub

    Private Sub Update_Info()
        ' ***** Sets the information labels on the top and bottom of the form.

        ' ***** Declare and set variables.
        Dim SEltat, SSelat, SAvlat As String
        SEltat = GenSubs.GSubs.SingPlrl(Selat.Desc, Selat.NElmt)
        SAvlat = GenSubs.GSubs.SingPlrl(Selat.Desc, Selat.NAvl)
        SSelat = GenSubs.GSubs.SingPlrl(Selat.Desc, Nse)
        ' ***** Update lablel displaying subset number of Selat.IEles.
        If Selat.NAvl < Selat.NElmt Then
            ' Str puts a leading space before a non-negative number, so 25 reads "Current Subset:
            ' 25". Display All is enabled only while the available list is a subset.
            Label1.Text = "Current Subset:" & Str(Selat.NAvl) & " " & SAvlat
            Label1.Visible = True
            cmdDspAll.Enabled = True
        Else
            Label1.Text = ""
            Label1.Visible = False
            cmdDspAll.Enabled = False
        End If
        ' ***** Update lablel displaying the total number of Selat.IEles.
        Label3.Text = Str(Selat.NElmt) & " " & SEltat & " Available"
        ' ***** Update lablel displaying the number of Selat.IEles selected.
        Label2.Text = Str(Nse) & " " & SSelat & " Selected"

    End Sub

    ''' <summary>
    ''' IRtn starts at 1, so any early exit counts as cancelled.
    ''' </summary>
    Private Sub HierSetup(ByRef IRtn As Integer)


        ' ***** Dimension variables.
        Dim Tmp As New frmTitOrderF
        ' ***** Set return value.
        IRtn = 1
        IActive = 0
        ' ***** Assign selected fields in ll to temporary variable Tmp.
        Tmp.Selat = Selat
        Tmp.ShowDialog()
        Dim ICancel As Integer
        ICancel = Tmp.ICancel
        IActive = 1
        If ICancel Then Exit Sub
        IRtn = 0

    End Sub

    Public Sub SelHeadingList1()

        ' *****  first, toggle the form text for tree view or list box

        If Selat.IHierOn Then

            Me.Text = "Hierarchical " & Selat.Desc & " Selection Menu"
            tvAvl.Visible = True
            tvAvl.Refresh()
            lbAvl.Visible = False
            lvAvl.Visible = False

            If Selat.ISepNodesLeaves Then
                Label4.Visible = True
                Label5.Visible = True
                lvAvlwTv.Visible = True
                lvAvlwTv.Refresh()
            End If
        Else

            Me.Text = Selat.Desc & " Selection Menu"
            Label4.Visible = False
            Label5.Visible = False
            lvAvlwTv.Visible = False
            tvAvl.Visible = False
            If Selat.ILVAvail Then
                lvAvl.Visible = True
            Else
                lbAvl.Visible = True
            End If
        End If
        Me.Refresh()

    End Sub

    Public Sub SelectNode(ByRef Node As System.Windows.Forms.TreeNode, ByRef IAndSiblings As Integer, ByRef N As Integer)

        Dim Pnode As clsPNode

        ' Only the outermost call (IAndSiblings = 0) suspends and resumes drawing of the selected
        ' list. IBeginUpdate tells AddSelections and SelAllButton not to do it again.
        If IAndSiblings = 0 Then
            If Selat.ILVAvail Then
                lvSel.BeginUpdate()
            Else
                lbSel.BeginUpdate()
            End If
            IBeginUpdate = 1
        End If

        ' Builds all descendants first so the subtree can be walked.
        Expand(Node, 1)
        Pnode = CType(PNodes(Node.Tag.ToString()), clsPNode)
        If Pnode.Leaf = True Then

            AddSelection(Pnode.Ele, N, True)
        Else
            If Not Node.GetNodeCount(False) = 0 Then
                ' Children are visited with IAndSiblings = 1, which makes each call continue along
                ' NextNode; the starting node's own siblings are not visited. N advances with each
                ' addition, so elements keep tree order.
                SelectNode(Node.FirstNode, 1, N)
            Else
                If Selat.ISepNodesLeaves Then
                    ' Checks to see if Node is the same as NodeLast to 
                    ' avoid unnecessary code calls if possible.
                    If Not Node Is NodeLast Then
                        ' Skipped when Node is NodeLast, which SetLastNode has already loaded.
                        Selat.LoadlvAvlwTv(Node)
                    End If
                    SelectLVwTV(N, 1)

                End If
            End If
        End If
        If IAndSiblings = 0 Then
            If Selat.ILVAvail Then
                lvSel.EndUpdate()
            Else
                lbSel.EndUpdate()
            End If
            IBeginUpdate = 0
        End If

        If IAndSiblings And Not (Node.NextNode Is Nothing) Then
            SelectNode(Node.NextNode, 1, N)
        End If

    End Sub

    Public Sub ClearTree()

        ' A new collection, because the old keys would clash when the tree is rebuilt.
        PNodes = Nothing
        PNodes = New Collection
        NodeLast = Nothing
        tvAvl.SelectedNode = Nothing ' Mono collapses a selected node it removes, which would run tvAvl_Collapse
        tvAvl.Nodes.Clear()
        lbAvl.Items.Clear()
        lvAvl.Items.Clear()

    End Sub

    Public Sub InitTab()

        ' ***** This RoutinE initializes the form for the first
        ' ***** time only. Subsequently, form variables are reset.

        ClearTree()
        Dim sclass As String

        sclass = GenSubs.GSubs.Plrl(Selat.Desc)
        ToolTip1.SetToolTip(lbSel, "Selected " & sclass)
        ToolTip1.SetToolTip(lvSel, "Selected " & sclass)
        ToolTip1.SetToolTip(cmdSel, "Select/Deselect Checked " & sclass)
        ToolTip1.SetToolTip(cmdSelAll, "Select/Deselect All " & sclass)
        ToolTip1.SetToolTip(cmdSrch, "Subset Available " & sclass)
        ToolTip1.SetToolTip(cmdCur, "Subset to Currently Selected " & sclass)
        ToolTip1.SetToolTip(cmdDspAll, "Display All Available " & sclass)
        OrgSelCtls()

    End Sub

    Public Sub LoadSel()
        ' ***** This procedure updates selected Elements to SelMenu.
        ' ***** It makes calls to subroutines to create the listview and listbox objects.

        Dim I As Integer
        Dim LvItems() As System.Windows.Forms.ListViewItem
        ' Rows are rebuilt in Ise order, so row I - 1 matches Ise(I).
        If Selat.ILVAvail = 0 Then
            lbSel.Items.Clear()
            For I = 1 To Nse
                lbSel.Items.Add(Selat.Display(Ise(I)))
            Next
            SetHorzScl()
            lbSel.Refresh()

        Else

            lvSel.Items.Clear()
            MakeLVHeading(Selat.NAtrSrt, lvSel)
            If Nse > 0 Then
                ReDim LvItems(Nse - 1)
                For I = 1 To Nse
                    LvItems(I - 1) = CreateLVItemforIEle(Ise(I))
                Next
                AddLvItemsNoCheck(lvSel, LvItems)
            End If


        End If

    End Sub

    Sub AddLvItemsNoCheck(ByVal lv As System.Windows.Forms.ListView, ByVal lItems() As System.Windows.Forms.ListViewItem)
        'Turns off handling of checkbox clicks.
        bAddCheckHandle = False
        ' Any ItemCheck raised while the items are added is ignored because bAddCheckHandle is
        ' False.
        lv.Items.AddRange(lItems)
        lv.SmallImageList = ImageList1
        lv.LargeImageList = New System.Windows.Forms.ImageList()
        lv.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
        bAddCheckHandle = True

    End Sub
    Sub AddLvItemNoCheck(ByVal lv As System.Windows.Forms.ListView, ByVal lItem As System.Windows.Forms.ListViewItem)
        'Turns off handling of checkbox clicks.
        bAddCheckHandle = False
        lv.Items.Add(lItem)
        bAddCheckHandle = True
    End Sub
    Sub SelAllButton()

        ' ***** This procedure uses multiselect listboxs as a speced by the programmer.
        ' ***** Sorts lvAvl.Items and Selat.ISel.Items
        If Selat.NAvl = 0 Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        If ISelMode = 1 Then

            ' Remove-all empties Selat's selection and the selected control. In the lvAvl branch
            ' the list is cleared so LoadAvl rebuilds it.
            Selat.SetZeroSel()
            If Selat.ILVAvail Then
                lvSel.Items.Clear()
            Else
                lbSel.Items.Clear()
            End If
            If Selat.IHierOn And Selat.ISepNodesLeaves Then
                ' ***** Expand's Selected node children and selects
                ' ***** the lvAvlwTv.item & Selat.IEles to Selat.ISel.Item.   
                If Not tvAvl.SelectedNode Is Nothing Then
                    Selat.LoadlvAvlwTv(tvAvl.SelectedNode)
                End If


            ElseIf Selat.ILVAvail Then
                lvAvl.Items.Clear()
                'Remove from selected list box and add back to available box
                'shift selected items up and reset Select.IEleEnd
                LoadAvl()
            Else
                LoadAvl()
            End If
        ElseIf ISelMode = 0 Then

            Dim IHiSelat As Integer, II As Integer, I As Integer
            Dim LvItems() As System.Windows.Forms.ListViewItem

            ' The root node's tag is NElmt + 1, and II keeps that value when no node is selected.
            ' Only a non-root node in the split view limits the add to its subtree.
            IHiSelat = Nse + 1
            II = Selat.NElmt + 1
            If Not tvAvl.SelectedNode Is Nothing Then
                II = Convert.ToInt32(tvAvl.SelectedNode.Tag.ToString().Substring(2))
            End If
            If Selat.IHierOn And Selat.ISepNodesLeaves And II <> Selat.NElmt + 1 Then
                SelectNode(tvAvl.SelectedNode, 0, IHiSelat)
                Selat.LoadlvAvlwTv(tvAvl.SelectedNode)
            ElseIf Selat.ILVAvail Then
                ' Select-all replaces the current selection with every available element, in
                ' available order.
                lvSel.Items.Clear()
                'Remove from selected list box and add back to available box
                'shift selected items up and reset Select.IEleEnd
                Selat.SetZeroSel()
                If IBeginUpdate = 0 Then lvSel.BeginUpdate()
                ReDim LvItems(Selat.NAvl - 1)
                For I = 1 To Selat.NAvl
                    LvItems(I - 1) = CreateLVItemforIEle((Selat.ISel(I)))
                    Selat.AddSel((Selat.ISel(I)), I)
                Next
                AddLvItemsNoCheck(lvSel, LvItems)

                Nse = Selat.NAvl
                If IBeginUpdate = 0 Then lvSel.EndUpdate()
            Else
                lbSel.Items.Clear()
                Selat.SetZeroSel()

                For I = 1 To Selat.NAvl

                    lbSel.Items.Insert(I - 1, Selat.Display(Selat.ISel(I)))
                    Selat.AddSel((Selat.ISel(I)), Nse + 1)
                Next

                Nse = Selat.NAvl

            End If

        End If
        Update_Info()
        Cursor.Current = Cursors.Default

    End Sub


    Sub SelButton_NoCheck()

        'turns off handling of checkbox clicks
        bAddCheckHandle = False
        ' Used from the check-box and double-click handlers, so the check changes SelButton makes
        ' don't re-enter them.
        SelButton()
        bAddCheckHandle = True

    End Sub
    Sub SelButton()

        Dim Pnode As clsPNode
        Dim ISels() As Integer
        Dim IPos, I, J As Integer

        IMouseDown = 0
        Cursor.Current = Cursors.WaitCursor
        If ISelMode = 1 Then 'Removal
            If Selat.ILVAvail = 0 Then
                ' Removal runs from the last row up, so RemSel(I) and RemoveAt(I - 1) stay aligned
                ' after each removal.
                For I = lbSel.Items.Count To 1 Step -1
                    If lbSel.GetSelected(I - 1) Then
                        lbSel.Items.RemoveAt(I - 1)
                        Selat.RemSel(I)
                    End If
                Next
            Else

                For I = Nse To 1 Step -1
                    If lvSel.Items(I - 1).Checked Or lvSel.Items(I - 1).Selected Then
                        lvSel.Items(I - 1).Remove()
                        Selat.RemSel(I)
                    End If
                    ' Clearing check marks in the available lists raises their ItemCheck handlers.
                    ' bAddCheckHandle is off so they don't remove the element a second time.
                    bAddCheckHandle = False
                    If Selat.IHierOn Then
                        ' ***** Returns lvAvlwTv checkbox property to false if
                        ' ***** Selat.IEle is unselected.
                        If Selat.ISepNodesLeaves Then
                            For Each lItem In lvAvlwTv.Items
                                ' Tags up to NElmt are element numbers; group rows carry keys
                                ' above NElmt.
                                J = Convert.ToInt32(lItem.Tag.ToString().Substring(2))
                                If J > 0 And J <= Selat.NElmt Then
                                    If Selat.IseF(J) = False Then lItem.Checked = False
                                End If
                            Next
                        End If

                    Else
                        For J = 1 To Selat.NAvl
                            If Selat.IseF((Selat.ISel(J))) = False Then
                                lvAvl.Items(J - 1).Checked = False
                            End If
                        Next
                    End If
                    bAddCheckHandle = True
                Next
            End If
        ElseIf ISelMode = 0 Then  'addition
            ' New elements go at the position from GetSelAddPos.
            GetSelAddPos(IPos)
            If Selat.IHierOn = 1 Then
                ' With no tree node selected (lvAvlwTv_Enter clears it), selection comes from the
                ' checked or highlighted rows of lvAvlwTv.
                If Selat.ISepNodesLeaves And tvAvl.SelectedNode Is Nothing Then

                    ' ***** Selects all Selat.IEles in Htviw with the Parent node "All" selected.
                    SelectLVwTV(IPos, 0)
                Else
                    Pnode = CType(PNodes(tvAvl.SelectedNode.Tag.ToString()), clsPNode)
                    If Pnode.Leaf = False And Convert.ToInt32(tvAvl.SelectedNode.Tag.ToString().Substring(2)) = Selat.NElmt + 1 Then
                        'Selects All if root is selected no matter whether
                        'tvAvl.selected value = false or true (enabled = true or false)
                        SelAllButton()
                    Else
                        SelectNode(tvAvl.SelectedNode, 0, IPos)
                        If Selat.ISepNodesLeaves Then Selat.LoadlvAvlwTv(tvAvl.SelectedNode)
                    End If
                End If
            Else
                ' ISels is 1-based, and J counts the elements found.
                ReDim ISels(Selat.NAvl)
                For I = 1 To Selat.NAvl
                    If AvailEleSel(I) Then
                        J = J + 1
                        ISels(J) = Selat.ISel(I)
                    End If
                Next
                AddSelections(ISels, J, IPos, True)
            End If
        End If
        Update_Info()
        Cursor.Current = Cursors.Default
    End Sub

    Public Sub GetParents(ByRef Node As System.Windows.Forms.TreeNode, ByRef IParent_Inx() As Integer, ByRef ILevel As Integer)
        Dim NParent As System.Windows.Forms.TreeNode = Node
        Dim Pnode As clsPNode
        Pnode = CType(PNodes(NParent.Tag.ToString()), clsPNode)
        ILevel = Pnode.Level
        IParent_Inx(ILevel) = Pnode.ParentIndex
        ' Walks up until it reaches a node of level 1 or the root. Every ancestor's tag must be in
        ' PNodes.
        Do While Not Pnode.Level <= 1
            NParent = NParent.Parent
            Pnode = CType(PNodes(NParent.Tag.ToString()), clsPNode)
            IParent_Inx(Pnode.Level) = Pnode.ParentIndex
        Loop


    End Sub

    Public Sub SetLastNode(ByRef Node As System.Windows.Forms.TreeNode)

        If Selat.ISepNodesLeaves Then
            Dim Pnode As clsPNode
            ' In the split view only one deepest-level node stays open. The previous one is
            ' collapsed, the new one expanded, and lvAvlwTv shows the new node's children.
            If Not (NodeLast Is Nothing) Then
                Pnode = CType(PNodes.Item(NodeLast.Tag), clsPNode)
                If Pnode.Level = Selat.NHicLev Then NodeLast.Collapse()

            End If
            Pnode = CType(PNodes.Item(Node.Tag.ToString()), clsPNode)
            If Pnode.Level = Selat.NHicLev Then Node.Expand()
            Selat.LoadlvAvlwTv(Node)
        End If
        tvAvl.SelectedNode = Node
        NodeLast = Node
    End Sub

    Public Sub SelectLVwTVItem(ByRef lItem As System.Windows.Forms.ListViewItem, ByRef N As Integer)
        Dim Pnode, Pnodei As clsPNode
        Dim sibling As System.Windows.Forms.TreeNode

        Dim Node As System.Windows.Forms.TreeNode
        Dim I As Integer
        Pnode = CType(LVPnodes(lItem.Tag), clsPNode)

        If Pnode.Leaf = True Then
            AddSelection(Pnode.Ele, N, True)
        Else
            Node = Pnode.ParentNode
            sibling = Node.FirstNode
            ' Looks for the child with the same Ele in at most GetNodeCount - 1 steps. With no
            ' match it ends on the last child.
            For I = 1 To Node.GetNodeCount(False) - 1
                Pnodei = CType(PNodes(sibling.Tag.ToString()), clsPNode)
                If Pnodei.Ele = Pnode.Ele Then
                    Exit For
                Else
                    sibling = sibling.NextNode
                End If
            Next
            SelectNode(sibling, 0, N)
            Selat.LoadlvAvlwTv(Node)
        End If


    End Sub
    Public Sub SelectLVwTV(ByRef N As Integer, ByRef ISelAll As Integer)
        Dim lvItemCounter As Integer
        Dim lvItem As Windows.Forms.ListViewItem
        Dim rgsel() As Integer
        Dim Pnode As clsPNode
        ReDim rgsel(lvAvlwTv.Items.Count)

        ' Group rows are selected through their tree node as they are met, and leaves are added
        ' together afterwards, so groups land before leaves in the selected list.
        If ISelAll Then
            For Each lvItem In lvAvlwTv.Items
                Pnode = LVPnodes(lvItem.Tag.ToString())
                If Pnode.Leaf Then
                    lvItemCounter += 1
                    rgsel(lvItemCounter) = Pnode.Ele
                Else
                    SelectLVwTVItem(lvItem, N)
                End If
            Next
            AddSelections(rgsel, lvItemCounter, N, True)


        Else
            ' Outside a drag, checked or highlighted rows count; during a drag only highlighted
            ' ones.
            If IDragAvl = 0 Then
                For Each lvItem In lvAvlwTv.Items
                    If lvItem.Checked Or lvItem.Selected Then
                        SelectLVwTVItem(lvItem, N)
                        lvItem.Checked = True
                    End If
                Next
            Else
                For Each lvItem In lvAvlwTv.Items
                    If lvItem.Selected Then
                        lvItem.Checked = True
                        SelectLVwTVItem(lvItem, N)
                    End If

                Next
            End If
        End If
    End Sub

    Public Sub OrgSelCtls()

        ' ***** This procedure adjusts the position and size of the the form objects
        ' ***** as the user sizes the form.

        Dim I, Margin As Integer

        Margin = 0.025 * frmMain.Height
        I = Margin \ 2

        ' ***** Set the position of the buttons.
        btnOK.Top = CInt(frmMain.Height - 1.5 * btnOK.Height)
        btnCancel.Top = btnOK.Top
        btnHelp.Top = btnOK.Top

        ' ***** Set the horizontal position of buttons form
        frmMid.Top = Margin


        ' ***** Automatically position the middle form in the center  Unless it has
        ' ***** been set by the user.  Otherwise, reposition according to where the user
        ' ***** stops the form from dragging.
        If IFrm2Set = 0 Then
            ' Once the user drags the middle frame, IFrm2Set stays 1 and the frame is no longer
            ' centered.
            frmMid.Left = (frmMain.Width - frmMid.Width) \ 2
            If Selat.IHierOn And Selat.ISepNodesLeaves Then
                ' With ISepNodesLeaves = 1 the free width is split 2:1 in favor of the available
                ' side: 611 and 80 give 2 * 531 \ 3 = 354.
                frmMid.Left = 2 * (frmMain.Width - frmMid.Width) \ (2 + Selat.ISepNodesLeaves)
            End If
        End If
        ' ***** set the position for the frmAvl.
        frmAvl.Left = I
        frmAvl.Top = Margin
        frmAvl.Width = frmMid.Left - 2 * I
        frmAvl.Height = frmMain.Height - (frmAvl.Top + 2 * btnOK.Height)
        frmMid.Height = frmAvl.Height

        'define Selat.IEles (titles) listbox control appearance based on scroll bar display.
        Label1.Top = 0
        Label1.Left = 0
        Label1.Width = frmAvl.Width
        lvAvl.Top = Label1.Height
        lvAvl.Left = 0
        lvAvl.Width = frmAvl.Width
        lvAvl.Height = frmAvl.Height - (Label1.Height + Label3.Height)
        lbAvl.Top = Label1.Height
        lbAvl.Left = 0
        lbAvl.Width = frmAvl.Width
        lbAvl.Height = frmAvl.Height - (Label1.Height + Label3.Height)

        'Toggle display of lv & lbAvl
        If Selat.IHierOn = 0 Then
            If Selat.ILVAvail Then
                lvAvl.Visible = True
                lbAvl.Visible = False
            Else
                lvAvl.Visible = False
                lbAvl.Visible = True
            End If
        End If

        tvAvl.Top = lbAvl.Top
        tvAvl.Left = lbAvl.Left

        ' ***** Set position and size for Listview with treeview objects.
        If Selat.IHierOn = 0 Or Selat.ISepNodesLeaves = 0 Then
            Splt.Visible = False
            tvAvl.Width = lbAvl.Width
            tvAvl.Height = lbAvl.Height
            lvAvlwTv.Visible = False
            Label4.Visible = False
            Label5.Visible = False
        Else
            Splt.Visible = True
            ' Until the user moves the splitter or frame, the tree takes half the width. After
            ' that the splitter is kept left of frmMid and the tree ends at it.
            If ISplt2Set = 0 And IFrm2Set = 0 Then
                tvAvl.Width = lbAvl.Width \ 2
                Splt.Left = tvAvl.Left + tvAvl.Width

            Else
                If frmMid.Left < tvAvl.Left + tvAvl.Width Then
                    Splt.Left = frmMid.Left - (tvAvl.Left + Splt.Width)
                End If
                tvAvl.Width = Splt.Left - tvAvl.Left
            End If
            tvAvl.Height = lbAvl.Height
            Splt.Width = I
            Splt.Height = tvAvl.Height
            Splt.Top = tvAvl.Top

            lvAvlwTv.Top = lbAvl.Top
            lvAvlwTv.Left = tvAvl.Left + tvAvl.Width + Splt.Width
            lvAvlwTv.Width = frmAvl.Width - (tvAvl.Width + Splt.Width)
            lvAvlwTv.Height = lbAvl.Height
            lvAvlwTv.Visible = True
            Label4.Top = 0
            Label4.Left = lvAvlwTv.Left
            Label4.Width = lvAvlwTv.Width
            Label4.Visible = True
            Label5.Left = lvAvlwTv.Left
            Label5.Top = frmAvl.Height - Label5.Height
            Label5.Width = lvAvlwTv.Width
            Label5.Visible = True

        End If
        Label3.Left = 0
        Label3.Top = frmAvl.Height - Label3.Height
        Label3.Width = tvAvl.Width

        ' ***** Set position and size of the selected form.
        frmSel.Left = frmMid.Left + frmMid.Width + I
        frmSel.Top = Margin
        ' Math.Abs keeps the width positive when the form is narrower than the other two panels.
        frmSel.Width = Math.Abs(frmMain.Width - (frmAvl.Width + frmMid.Width + 4 * I))
        frmSel.Height = frmAvl.Height

        'define list and treeview box location
        lbSel.Top = tvAvl.Top
        lbSel.Left = tvAvl.Left
        lbSel.Width = frmSel.Width
        lbSel.Height = tvAvl.Height

        lvSel.Top = tvAvl.Top
        lvSel.Left = tvAvl.Left
        lvSel.Width = frmSel.Width
        lvSel.Height = tvAvl.Height

        If Selat.ILVAvail Then
            lvSel.Visible = True
            lbSel.Visible = False
        Else
            lvSel.Visible = False
            lbSel.Visible = True
        End If

        Label2.Left = lbSel.Left
        Label2.Top = Label3.Top
        Label2.Width = frmSel.Width
        Label2.Height = Label3.Height
        Me.Refresh()
    End Sub

#End Region

#Region " Procedures "

    Public Function AvailEleSel(ByRef IEle As Integer) As Boolean
        'called from SelButton

        ' ***** This procedure is called by SelButton giving values for Selat.ISel.

        If Selat.ILVAvail Then
            ' Checking a highlighted row raises lvAvl_ItemCheck, which adds the element itself
            ' while bAddCheckHandle is True. Returning False for that row keeps SelButton from
            ' adding it again. Rows that were already checked return True.
            If IDragAvl = 0 Then
                AvailEleSel = lvAvl.Items(IEle - 1).Checked
                If AvailEleSel = False Then
                    If lvAvl.Items(IEle - 1).Selected Then lvAvl.Items(IEle - 1).Checked = True
                End If
            Else
                ' During a drag every highlighted row is only checked, so additions come through
                ' lvAvl_ItemCheck.
                AvailEleSel = False
                If lvAvl.Items(IEle - 1).Selected Then lvAvl.Items(IEle - 1).Checked = True
            End If
        Else
            ' List boxes have no check boxes, so the highlight alone decides.
            AvailEleSel = lbAvl.GetSelected(IEle - 1)
        End If
    End Function

    Public Sub GetSelAddPos(ByRef N As Integer)
        Dim I As Integer
        ' ***** this procedure is called by procedures SelectLVwTVItem, SelectLVwTV
        ' ***** SelectNode and SelButton.  It searches selected Selat.IEles to get
        ' ***** position in the Listbox Or listview from which to insert next selected
        ' ***** Selat.IEle. 

        ' ***** Get position in which to insert selected Selat.IEle in lvSel or lbSel 

        N = Nse + 1
        ' The default is after the last selected element. If rows are highlighted, the last one
        ' wins and new elements go before it: with Nse = 4 and rows 2 and 3 highlighted, N = 3 and
        ' the new element becomes row 3.
        If Selat.ILVAvail Then
            For I = 1 To Nse
                If lvSel.Items(I - 1).Selected = True Then
                    N = I
                End If
            Next
        Else
            ' ***** search through listbox selected items.
            For I = 1 To Nse
                If lbSel.GetSelected((I - 1)) = True Then
                    N = I
                End If
            Next
        End If
    End Sub

    Function CreateLVItemforIEle(ByVal IEle As Integer) As System.Windows.Forms.ListViewItem
        Dim lItem As System.Windows.Forms.ListViewItem
        lItem = New System.Windows.Forms.ListViewItem(Selat.GetAtDesc(IEle, Selat.IAtrDspP(1)), 3)
        ' If Selat.IAtrDspP(J)>NAtFlds then this assumes display order is to begin 
        ' with title followed by query set by otitle in extfWiz - not necessarily true.
        lItem.Text = Selat.GetAtDesc(IEle, Selat.IAtrDspP(1))
        ' This For uses the class field J, not a local, so it overwrites J.
        For J = 2 To Selat.NAtrDsp
            ' Display positions beyond NAtFlds show FullName instead of an attribute.
            If Selat.IAtrDspP(J) > Selat.NAtFlds Then
                lItem.SubItems.Add(Selat.FullName(IEle))

            Else
                lItem.SubItems.Add(Selat.GetAtDesc(IEle, Selat.IAtrDspP(J)))
            End If

        Next J
        ' This tag is how lvAvl_ItemCheck, lvAvlwTv_ItemCheck and SelButton find the element
        ' again.
        lItem.Tag = "ID" & IEle
        lItem.Checked = False
        CreateLVItemforIEle = lItem

    End Function

    ''' <summary>
    ''' Inserts IEle at row N of the selected control and in Ise. With bChk set, an element already
    ''' selected is left out.
    ''' </summary>
    Public Sub AddSelection(ByRef IEle As Integer, ByRef N As Integer, ByVal bChk As Boolean)

        ' ***** This function adds a selected Selat.IEle of the specified position N.

        If bChk And Selat.IseF(IEle) Then Exit Sub

        If Selat.ILVAvail Then
            bAddCheckHandle = False
            ' N can run past the end after repeated calls, so it is clamped to one past the last
            ' row.
            If N > lvSel.Items.Count + 1 Then
                N = lvSel.Items.Count + 1
            End If
            ' lvSel needs its columns before the first row is inserted.
            If Nse = 0 Then MakeLVHeading(Selat.NAtrSrt, lvSel)

            lItem = CreateLVItemforIEle(IEle)
            lvSel.Items.Insert(N - 1, lItem)
            lvSel.SmallImageList = ImageList1
            lvSel.LargeImageList = New System.Windows.Forms.ImageList()
            If lvSel.Items(N - 1).Checked Then
                lvSel.Items(N - 1).Checked = False
            End If
            lvSel.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
            bAddCheckHandle = True
        Else
            lbSel.Items.Insert(N - 1, Selat.Display(IEle))

        End If

        Selat.AddSel(IEle, N)
        ' N is ByRef, so successive calls place elements one after another.
        N = N + 1

    End Sub

    Public Sub AddSelections(ByRef IEles() As Integer, ByVal NEles As Integer, ByRef IPos As Integer, ByVal bChk As Boolean)
        'This inserts elements without checking that they are in order.
        'This is used as a checkup in the proper procedure.

        Dim I As Integer

        If Selat.ILVAvail Then
            bAddCheckHandle = False
            ' When SelectNode has already begun the update (IBeginUpdate = 1), it also ends it.
            If IBeginUpdate = 0 Then lvSel.BeginUpdate()
            If Nse = 0 Then MakeLVHeading(Selat.NAtrSrt, lvSel)
            For I = 1 To NEles
                ' Only elements not yet selected are inserted, and only when bChk is True.
                If bChk And Not Selat.IseF(IEles(I)) Then
                    If IPos > lvSel.Items.Count + 1 Then
                        IPos = lvSel.Items.Count + 1
                    End If

                    lItem = CreateLVItemforIEle(IEles(I))

                    lvSel.Items.Insert(IPos - 1, lItem)
                    Selat.AddSel(IEles(I), IPos)
                    IPos = IPos + 1
                End If
            Next I
            lvSel.SmallImageList = ImageList1
            lvSel.LargeImageList = New System.Windows.Forms.ImageList()
            If IBeginUpdate = 0 Then lvSel.EndUpdate()

            lvSel.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
            bAddCheckHandle = True
        Else
            For I = 1 To NEles
                If bChk And Not Selat.IseF(IEles(I)) Then
                    lbSel.Items.Insert(IPos - 1, Selat.Display(IEles(I)))
                    Selat.AddSel((IEles(I)), IPos)
                    IPos = IPos + 1
                End If
            Next

        End If

    End Sub

    Public Sub PrintAvail()

        Dim I As Integer
        Dim TmpS As String
        Cursor.Current = Cursors.WaitCursor
        If Selat.NAvl <= 0 Then
            ' ***** Warning msgbox.
            MsgBox("No Selections are available.", MsgBoxStyle.Information, "No Selections.")
        Else
            If Selat.IHierOn Then
                If tvAvl.Nodes.Count > 0 Then
                    Dim node As System.Windows.Forms.TreeNode = tvAvl.Nodes(0)

                End If
            ElseIf Selat.ILVAvail Then
                If lvAvl.Items.Count > 0 Then
                    ' Nothing to print 


                End If
            Else
                If lbAvl.Items.Count > 0 Then

                    For I = 1 To Selat.NAvl
                        TmpS = Selat.Display(Selat.ISel(I))
                    Next I

                End If
            End If
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Public Sub ProgressBarSetup(ByVal N As Integer)
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = N
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
    End Sub

#End Region

#Region " ET Form Properties "

    ''' <summary>
    ''' Nse and Ise read and write the current table and follow Selat when the tab changes.
    ''' </summary>
    Public Property Nse() As Integer
        Get
            Nse = Selat.Nse
        End Get

        Set(ByVal Value As Integer)
            Selat.Nse = Value

        End Set

    End Property

    ''' <summary>
    ''' As the default property, Me(I) is Ise(I).
    ''' </summary>
    Default Public Property Ise(ByVal I As Integer) As Integer

        Get
            Ise = Selat.Ise(I)

        End Get

        Set(ByVal Value As Integer)
            Selat.Ise(I) = Value
        End Set
    End Property

#End Region
#Region "Make ET object"
    Public Function SetupSelectOrSubsetET() As clsETEleTab
        Cursor.Current = Cursors.WaitCursor
        Dim dt As DataTable
        Dim dv As DataView
        Dim newSelat As New clsETEleTab
        'Set selat object
        newSelat.IDBTyp = Selat.IDBTyp
        newSelat.bDateTrunc = Selat.bDateTrunc
        newSelat.bMDAD = True

        ' A view of only Deleted rows gives a table with DT's columns but none of its current
        ' rows.
        dv = New DataView(Selat.DT, Nothing, Nothing, DataViewRowState.Deleted)
        dt = dv.ToTable()

        Dim i As Integer
        ' Rows are copied in selection order, or from the available list when nothing is selected.
        ' Element numbers are 1-based positions in Selat.DV.
        If Selat.Nse > 0 Then
            For i = 1 To Selat.Nse
                dt.ImportRow(Selat.DV(Selat.Ise(i) - 1).Row)
            Next
        Else
            For i = 1 To Selat.NAvl
                dt.ImportRow(Selat.DV(Selat.ISel(i) - 1).Row)
            Next
        End If

        newSelat.TabSetup(Selat.cnn, dt, "", Selat.Desc, Selat.IdxFld, Selat.NTitFlds, Selat.TitFlds, Selat.NAtFlds, _
            Selat.mAtFldTit, Selat.mDspOnly, Selat.IAtrFldPosinTab)
        Cursor.Current = Cursors.Default
        Return newSelat

    End Function

#End Region

#Region " ETControl Events"

#Region " Drag & Drop "

    ''' <summary>
    ''' A drop is raised only when DragEnter sets an effect other than None, so every drop target
    ''' routes here. Text data shows as Copy; anything else, such as list selections, a node or a
    ''' frame position, shows as Move.
    ''' </summary>
    Private Sub Drag_Enter(ByVal e As System.Windows.Forms.DragEventArgs)
        ' ***** This procedure sets the cursor icon during a drag
        ' ***** and drop operation.
        ' ***** If a string is dragged, set icon to plus sign.
        ' *****  If another control is dragged, set icon to no drop.
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.Move
        End If
    End Sub

#End Region

    Private Sub ProgressBar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgressBar1.Click

    End Sub
#End Region

#End Region

End Class

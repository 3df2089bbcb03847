''' <summary>
''' Selection menu of one MDA dimension (Selat) or of all dimensions (SelAts, one tab each): available
''' elements on the left, as a list or, with the hierarchy on, as a tree of the sort attributes built
''' on demand by Selat.PartHier (with ISepNodesLeaves the deepest group's elements show in lvAvlwTv);
''' selected elements on the right, row I - 1 of lbSel holding element Ise(I). OK unloads with 0,
''' Cancel restores the selection and unloads with 1 (Selat.ICancel). MDA's counterpart of ET's SelMenuS.
''' </summary>
Public Class frmSelMenuS
    ''' <summary>
    ''' Set by clsMDAEleTabs.Present before the form shows; when Nothing, the form edits Selat alone
    ''' and hides the tab strip.
    ''' </summary>
    Public SelAts As clsMDAEleTabs
    ''' <summary>
    ''' The dimension now on screen; a tab switch replaces it, and OK, Help and Excel act on it
    ''' alone.
    ''' </summary>
    Public Selat As clsMDAEleTab
    ''' <summary>
    ''' One clsPNode per tvAvl node, keyed by the node's Tag ("ID" plus a number), so tree events
    ''' can find a node's level, element and parent index.
    ''' </summary>
    Public PNodes As New Collection
    ''' <summary>
    ''' Same role as PNodes for the rows of lvAvlwTv, keyed by each item's Tag.
    ''' </summary>
    Public LVPnodes As New Collection
    Public LVwTVNode_Key As Integer
    ''' <summary>
    ''' The node last passed to SetLastNode; in the split view it is the deepest-level node that
    ''' gets collapsed when another one opens.
    ''' </summary>
    Public NodeLast As TreeNode
    Private TVNode_Key As Integer
    ''' <summary>
    ''' 0 when an available control was entered last, so the buttons add; 1 for the selected list.
    ''' </summary>
    Private ISelMode As Integer
    ''' <summary>
    ''' Held at 1 while LoadAvl sets chkHier, so chkHier_CheckedChanged does not treat that change
    ''' as a user toggle.
    ''' </summary>
    Private InCode As Integer
    Private bInTree As Boolean      'Expand/Collapse done here in code, not by the user
    ''' <summary>
    ''' False during Load, so the tab change caused by setting SelectedIndex there, and any chkHier
    ''' change, are ignored until the lists are filled.
    ''' </summary>
    Private bLoaded As Boolean = False

    ''' <summary>
    ''' The four images are added in index order 0 to 3, and the ImageIndex values set in the tree
    ''' code depend on that order.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        'Placeholder art: 0 closed group, 1 open group, 2 selected, 3 element
        For Each Clr As Color In New Color() {Color.Goldenrod, Color.Gold, Color.SteelBlue, Color.Gray}
            Dim Bmp As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(Bmp)
                g.FillRectangle(New SolidBrush(Clr), 3, 3, 10, 10)
            End Using
            ImageList1.Images.Add(Bmp)
        Next
    End Sub

    Private Sub frmSelMenuS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Either SelAts or Selat must be set; with neither, the form closes at once.
        If SelAts Is Nothing Then
            If Selat Is Nothing Then
                MsgBox("SelAts Collection is not set.  Neither is SelAt Object.", MsgBoxStyle.Information, "Object not Set")
                Close()
                Exit Sub
            End If
            TabStrip1.Visible = False
        Else
            ' One tab per table in collection order, so tab index + 1 is that table's position in
            ' SelAts.
            For Each et As clsMDAEleTab In SelAts
                TabStrip1.TabPages.Add(New TabPage(et.Desc) With {.ToolTipText = "Select " & Plrl(et.Desc)})
            Next
            TabStrip1.SelectedIndex = SelAts.ISelat2Display - 1
        End If
        ' Each table gets SetCancel before anything changes, so btnCancel's Cancel calls have a
        ' state to go back to.
        For Each et As clsMDAEleTab In Tables()
            et.SetCancel()
        Next
        ' The form takes 80% of the primary screen in each direction.
        Width = Screen.PrimaryScreen.Bounds.Width * 0.8
        Height = Screen.PrimaryScreen.Bounds.Height * 0.8
        Form_Center(Me)
        ' These two buttons follow the dimension shown at load; a later tab switch does not change
        ' them.
        btnHelp.Visible = Selat.IHelpOn
        btnExcel.Visible = Selat.ExcelOn
        ' InitTab empties the controls first, because LoadAvl fills only a control that is still
        ' empty.
        InitTab()
        LoadAvl()
        LoadSel()
        bLoaded = True
    End Sub

    Private Sub frmSelMenuS_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' This runs on every close (OK, Cancel or the close box), so hierarchy info is written
        ' whichever way the form ends.
        For Each et As clsMDAEleTab In Tables()
            If et.bSaveHierInfo Then et.WritHierF()
        Next
    End Sub

    ''' <summary>
    ''' Lets Load, Cancel and FormClosing loop the same way whether there is one table or many.
    ''' </summary>
    Private Function Tables() As IEnumerable
        If SelAts Is Nothing Then Return New clsMDAEleTab() {Selat}
        Return SelAts
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Only the table on screen is unloaded with 0; the other tabs' tables are left as they
        ' are.
        Selat.Unload_Renamed(0)
        Close()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel restores and unloads every table, not only the one shown.
        For Each et As clsMDAEleTab In Tables()
            et.Cancel()
            et.Unload_Renamed(1)
        Next
        Close()
    End Sub
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Selat.ShowHelp()
    End Sub
    Private Sub btnExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        Try
            Selat.ExportExcel()
        Catch ex As Exception
            MessageBox.Show("Unexpected exception during Excel Export:" & vbCrLf & vbCrLf & ex.Message, "Exception during Excel Export", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' One handler for the button and every double-click; ISelMode, set by whichever list was
    ''' entered last, decides whether it adds or removes.
    ''' </summary>
    Private Sub cmdSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSel.Click, tvAvl.DoubleClick, lbAvl.DoubleClick, lvAvlwTv.DoubleClick, lbSel.DoubleClick
        SelButton()
    End Sub
    Private Sub cmdSelAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelAll.Click
        SelAllButton()
    End Sub

    Private Sub chkHier_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHier.CheckedChanged
        If InCode = 0 And bLoaded Then
            ' Flips IHierOn between 0 and 1: Abs(1 - 1) = 0 and Abs(1 - 0) = 1.
            Selat.IHierOn = Math.Abs(1 - Selat.IHierOn)
            LoadAvl()
        End If
    End Sub

    Private Sub TabStrip1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabStrip1.SelectedIndexChanged
        If Not bLoaded Then Exit Sub
        ' Tabs are 0-based and SelAts is 1-based: tab 2 shows SelAts(3).
        Selat = SelAts(TabStrip1.SelectedIndex + 1)
        InitTab()
        LoadAvl()
        LoadSel()
    End Sub

    Private Sub Avl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvAvl.Enter, lbAvl.Enter, lvAvlwTv.Enter
        ISelMode = 0
        cmdSel.Text = "&Select->"
        cmdSelAll.Text = "Select &All"
        ' Clearing the tree's selection makes SelButton take its lvAvlwTv branch.
        If sender Is lvAvlwTv Then tvAvl.SelectedNode = Nothing
    End Sub
    Private Sub lbSel_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSel.Enter
        ISelMode = 1
        cmdSel.Text = "<-Re&move"
        cmdSelAll.Text = "Remove &All"
    End Sub

    Private Sub tvAvl_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles tvAvl.BeforeExpand
        ' Expand builds the children before the node opens; with bInTree set, the expansion came
        ' from SetLastNode, which must not run again.
        Cursor.Current = Cursors.WaitCursor
        Expand(e.Node, 0)
        e.Node.ImageIndex = 1
        If Not bInTree Then SetLastNode(e.Node)
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub tvAvl_AfterCollapse(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvAvl.AfterCollapse
        e.Node.ImageIndex = 0
        ' Only a user collapse of the selected node in the split view moves the last node, so
        ' lvAvlwTv shows that node's contents.
        If Not bInTree And Selat.ISepNodesLeaves <> 0 AndAlso e.Node.IsSelected Then SetLastNode(e.Node)
    End Sub
    Private Sub tvAvl_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles tvAvl.NodeMouseClick
        SetLastNode(e.Node)
    End Sub

    Public Sub InitTab()
        ClearTree()
        Dim sclass As String = Plrl(Selat.Desc)
        ToolTip1.SetToolTip(lbSel, "Selected " & sclass)
        ToolTip1.SetToolTip(cmdSel, "Select/Deselect Highlighted " & sclass)
        ToolTip1.SetToolTip(cmdSelAll, "Select/Deselect All " & sclass)
    End Sub

    Public Sub ClearTree()
        ' New key maps and a cleared NodeLast stop SetLastNode from collapsing a node that
        ' belonged to the previous tree.
        PNodes = New Collection
        LVPnodes = New Collection
        NodeLast = Nothing
        tvAvl.Nodes.Clear()
        lbAvl.Items.Clear()
        lvAvlwTv.Items.Clear()
    End Sub

    ''' <summary>
    ''' Builds the available side lazily: a tree or list that already has items is kept, so
    ''' switching hierarchy off and on shows the earlier one without rebuilding it.
    ''' </summary>
    Public Sub LoadAvl()
        Dim I As Integer
        Cursor.Current = Cursors.WaitCursor
        ' Group rows of lvAvlwTv get keys above NElmt, so they never collide with element numbers.
        LVwTVNode_Key = Selat.NElmt + 1
        If Selat.NAvl > 0 Then
            If Selat.IHierOn Then
                ' CreatePartHier may set IHierOn back to 0, and then the message shows and the
                ' plain list is used.
                Selat.CreatePartHier()
                If Selat.IHierOn = 0 Then MsgBox("Please specify the Hierarchical Organization.", MsgBoxStyle.Information, "No Organization specified")
            End If
            InCode = 1
            chkHier.CheckState = CType(Selat.IHierOn, CheckState)
            InCode = 0
            SelHeadingList1()
            If Selat.IHierOn Then
                If tvAvl.Nodes.Count = 0 Then
                    ' The root takes key NElmt + 1 and other group nodes count up from there, so keys
                    ' up to NElmt always mean elements. A placeholder child makes it expandable.
                    TVNode_Key = Selat.NElmt + 1
                    Dim Nd As TreeNode = tvAvl.Nodes.Add("All " & Plrl(Selat.Desc))
                    Nd.ImageIndex = 0
                    Nd.Tag = "ID" & TVNode_Key.ToString()
                    ' The root's clsPNode has level 0 and no parent node, so GetParents stops at
                    ' it.
                    PNodes.Add(CreatePNode(0, 0, 0, 0, Nothing), Nd.Tag.ToString())
                    ' Its element number is 0, so CreateTNode gives it a group key: with NElmt =
                    ' 50 the root is ID51 and this child is ID52.
                    CreateTNode(Nd, 1, 1, 0, "FalseChild 1", 1)
                    Selat.SortIAvl()
                    ' Expanding the root raises BeforeExpand, which builds the first level through
                    ' Expand and makes the root the last node.
                    Nd.Expand()
                End If
            ElseIf lbAvl.Items.Count = 0 Then
                ProgressBarSetup(Selat.NAvl)
                lbAvl.BeginUpdate()
                For I = 1 To Selat.NAvl
                    ' Row I - 1 of lbAvl holds element Selat(I), the order SelButton relies on
                    ' when it reads the highlighted rows.
                    lbAvl.Items.Add(Selat.Display(Selat(I)))
                    ProgressBar1.Value = I
                Next I
                lbAvl.EndUpdate()
            End If
        End If
        ' Runs again so the heading and the visible panels are right even when NAvl is 0 and the
        ' block above is skipped.
        SelHeadingList1()
        Update_Info()
        ProgressBar1.Visible = False
        Cursor.Current = Cursors.Default
    End Sub

    Public Sub SelHeadingList1()
        If Selat.IHierOn Then
            Me.Text = "Hierarchical " & Selat.Desc & " Selection Menu"
        Else
            Me.Text = Selat.Desc & " Selection Menu"
        End If
        If Len(Selat.OverRideHeading) > 0 Then Me.Text = Selat.OverRideHeading
        tvAvl.Visible = Selat.IHierOn <> 0
        lbAvl.Visible = Selat.IHierOn = 0
        ' The lvAvlwTv panel shows only when the hierarchy is on and ISepNodesLeaves is nonzero.
        splAvl.Panel2Collapsed = Selat.IHierOn = 0 Or Selat.ISepNodesLeaves = 0
    End Sub

    Public Sub LoadSel()
        ' Rebuilt from Ise, so row I - 1 of lbSel matches Ise(I) again.
        lbSel.Items.Clear()
        For I As Integer = 1 To Selat.Nse
            lbSel.Items.Add(Selat.Display(Selat.Ise(I)))
        Next
        Update_Info()
    End Sub

    Private Sub Update_Info()
        ' Str puts a leading space before positive numbers; Label3 counts all elements (NElmt),
        ' not only the available ones.
        Label3.Text = Str(Selat.NElmt) & " " & SingPlrl(Selat.Desc, Selat.NElmt) & " Available"
        Label2.Text = Str(Selat.Nse) & " " & SingPlrl(Selat.Desc, Selat.Nse) & " Selected"
    End Sub

    Public Sub ProgressBarSetup(ByVal N As Integer)
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = N
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
    End Sub

    Public Sub Expand(ByRef Node As TreeNode, ByRef IFullExpand As Integer)
        ' Builds the child nodes below Node once; a node not yet expanded has only the placeholder
        ' from CreateTNode as its child, which is dropped from the tree and from PNodes.
        Dim ILev As Integer
        ' Indexed by tree level, filled by GetParents, and passed on to PartHier.
        Dim IParent_inx(Selat.NAtFlds + 1) As Integer
        Dim Pnode As clsPNode = PNodes.Item(Node.Tag.ToString())
        ' A node is built once; leaves have no children to build.
        If Pnode.IExpanded Or Pnode.Leaf Then Exit Sub
        If Node.GetNodeCount(False) Then
            PNodes.Remove(Node.FirstNode.Tag.ToString())
            Node.FirstNode.Remove()
        End If
        GetParents(Node, IParent_inx, ILev)
        ' A node at level ILev gets level ILev + 1 built below it, and only while ILev does not
        ' exceed NHicLev: the root (level 0) gets level 1.
        If ILev <= Selat.NHicLev Then Selat.PartHier(Node, IParent_inx, ILev + 1, IFullExpand, 1)
    End Sub

    Function CreateTNode(ByRef ParentNode As TreeNode, ByRef ILev As Integer, ByRef Leaf As Integer, ByRef IEleNum As Integer,
                         ByRef strTitle As String, ByRef ParentIndex As Integer) As TreeNode
        ' Elements are keyed by their own number and group nodes by the next TVNode_Key.
        Dim NewNode As TreeNode = ParentNode.Nodes.Add(strTitle)
        Dim NKey As String
        ' The tree key of an element node has the same form as its lvAvlwTv row key, "ID" plus the
        ' element number.
        If Leaf And IEleNum > 0 Then
            NKey = "ID" & CStr(IEleNum)
            NewNode.ImageIndex = 3
        Else
            TVNode_Key += 1
            NKey = "ID" & TVNode_Key.ToString()
            NewNode.ImageIndex = 0
        End If
        ' Setting both indexes the same keeps the image unchanged when the node is selected.
        NewNode.SelectedImageIndex = NewNode.ImageIndex
        NewNode.Tag = NKey
        PNodes.Add(CreatePNode(ILev, Leaf, IEleNum, ParentIndex, NewNode), NKey)
        Return NewNode
    End Function

    ''' <summary>
    ''' For tree nodes ParentNode receives the node itself; for lvAvlwTv rows it receives the tree
    ''' node whose children SelectLVwTVItem searches.
    ''' </summary>
    Function CreatePNode(ByVal ILev As Integer, ByVal Leaf As Integer, ByVal IEleNum As Integer, ByVal ParentIndex As Integer, ByVal ParentNode As TreeNode) As clsPNode
        Dim PNode As New clsPNode
        PNode.Level = ILev
        PNode.Leaf = Leaf
        PNode.Ele = IEleNum
        PNode.IExpanded = False
        PNode.ParentIndex = ParentIndex
        PNode.ParentNode = ParentNode
        Return PNode
    End Function

    Sub CreateLVwTVNode(ByRef ILev As Integer, ByRef Leaf As Integer, ByRef IEleNum As Integer,
                        ByRef ParentKey As String, ByVal ParentNode As TreeNode, ByVal bAddCheck As Boolean)
        Dim tmpLvItem As ListViewItem
        If Leaf Then
            tmpLvItem = CreateLVItemforIEle(IEleNum)
            If bAddCheck And Selat.IseF(IEleNum) Then tmpLvItem.Checked = True
        Else
            ' A group row is titled with element IEleNum's value of the sort attribute for level
            ' ILev, and SelectLVwTVItem matches child tree nodes by that same element number.
            tmpLvItem = New ListViewItem(Selat.AtDesc(IEleNum, Selat.IAtrSrtP(ILev), 0), 0)
            ' Group rows count up from NElmt + 1, so UncheckLVwTV's range test skips them.
            LVwTVNode_Key += 1
            tmpLvItem.Tag = "ID" & LVwTVNode_Key.ToString()
        End If
        lvAvlwTv.Items.Add(tmpLvItem)
        ' The digits of ParentKey after "ID" become ParentIndex.
        LVPnodes.Add(CreatePNode(ILev, Leaf, IEleNum, Val(ParentKey.Substring(2)), ParentNode), CStr(tmpLvItem.Tag))
    End Sub

    Function CreateLVItemforIEle(ByVal IEle As Integer) As ListViewItem
        ' The first display attribute is the item text and the rest are subitems in order,
        ' matching the columns MakeLVHeading makes for the deepest level.
        Dim lItem As New ListViewItem(Selat.GetAtDesc(IEle, Selat.IAtrDspP(1)), 3)
        For J As Integer = 2 To Selat.NAtrDsp
            lItem.SubItems.Add(Selat.GetAtDesc(IEle, Selat.IAtrDspP(J)))
        Next J
        lItem.Tag = "ID" & IEle
        Return lItem
    End Function

    Sub MakeLVHeading(ByRef ILev As Integer, ByRef lv As ListView)
        ' At the deepest sort level one column per display attribute, else that level's sort attribute.
        lv.Columns.Clear()
        If ILev = Selat.NAtrSrt Then
            For J As Integer = 1 To Selat.NAtrDsp
                lv.Columns.Add(Selat.AtFldTit(Selat.IAtrDspP(J)), 0, HorizontalAlignment.Left)
            Next
        Else
            lv.Columns.Add(Selat.AtFldTit(Selat.IAtrSrtP(ILev)), -2, HorizontalAlignment.Left)
        End If
        ' Columns added with width 0 are then sized to fit their headers.
        lv.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
    End Sub

    Public Sub GetParents(ByRef Node As TreeNode, ByRef IParent_Inx() As Integer, ByRef ILevel As Integer)
        ' Walks up to the level-1 ancestor, filling each level with that ancestor's value index.
        Dim NParent As TreeNode = Node
        Dim Pnode As clsPNode = PNodes(NParent.Tag.ToString())
        ' For the root (level 0) the loop below does not run, and only IParent_Inx(0) is set.
        ILevel = Pnode.Level
        IParent_Inx(ILevel) = Pnode.ParentIndex
        Do While Pnode.Level > 1
            NParent = NParent.Parent
            Pnode = PNodes(NParent.Tag.ToString())
            IParent_Inx(Pnode.Level) = Pnode.ParentIndex
        Loop
    End Sub

    Public Sub SetLastNode(ByRef Node As TreeNode)
        ' In the split view only one deepest-level node stays open, and lvAvlwTv shows its children.
        If Selat.ISepNodesLeaves Then
            bInTree = True
            ' The previous node is collapsed only if it is a different node at the deepest level.
            If NodeLast IsNot Nothing AndAlso NodeLast IsNot Node AndAlso CType(PNodes(NodeLast.Tag.ToString()), clsPNode).Level = Selat.NHicLev Then NodeLast.Collapse()
            If CType(PNodes(Node.Tag.ToString()), clsPNode).Level = Selat.NHicLev Then Node.Expand()
            bInTree = False
            Selat.LoadlvAvlwTv(Node)
        End If
        tvAvl.SelectedNode = Node
        NodeLast = Node
    End Sub

    Sub SelButton()
        Dim IPos, I, J As Integer
        Dim ISels() As Integer
        Cursor.Current = Cursors.WaitCursor
        If ISelMode = 1 Then
            ' Removal runs from the last row up, so RemSel(I) and RemoveAt(I - 1) stay aligned.
            For I = lbSel.Items.Count To 1 Step -1
                If lbSel.GetSelected(I - 1) Then
                    lbSel.Items.RemoveAt(I - 1)
                    Selat.RemSel(I)
                End If
            Next
            UncheckLVwTV()
        Else
            ' IPos goes ByRef through every AddSelection, which advances it, so several additions
            ' land one after another: from 3, two elements take rows 3 and 4.
            GetSelAddPos(IPos)
            If Selat.IHierOn Then
                If Selat.ISepNodesLeaves And tvAvl.SelectedNode Is Nothing Then
                    SelectLVwTV(IPos, 0)
                ElseIf tvAvl.SelectedNode IsNot Nothing Then
                    SelectNode(tvAvl.SelectedNode, 0, IPos)
                    ' lvAvlwTv is loaded again for the selected node once the additions are done.
                    If Selat.ISepNodesLeaves Then Selat.LoadlvAvlwTv(tvAvl.SelectedNode)
                End If
            Else
                ' ISels is filled from index 1, and J counts the highlighted rows.
                ReDim ISels(Selat.NAvl)
                For I = 1 To Selat.NAvl
                    If lbAvl.GetSelected(I - 1) Then
                        J += 1
                        ISels(J) = Selat(I)
                    End If
                Next
                AddSelections(ISels, J, IPos, True)
            End If
        End If
        Update_Info()
        Cursor.Current = Cursors.Default
    End Sub

    Sub SelAllButton()
        ' Select All makes the selection every available element in available order; Remove All empties it.
        If Selat.NAvl = 0 Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        ' The selection is emptied in both modes; only Select All then refills it.
        Selat.SetZeroSel()
        lbSel.Items.Clear()
        If ISelMode = 0 Then
            lbSel.BeginUpdate()
            For I As Integer = 1 To Selat.NAvl
                lbSel.Items.Add(Selat.Display(Selat(I)))
                Selat.AddSel(Selat(I), I)
            Next
            lbSel.EndUpdate()
        End If
        UncheckLVwTV()
        Update_Info()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub UncheckLVwTV()
        ' Element rows of lvAvlwTv stay checked only while their element is selected.
        For Each lItem As ListViewItem In lvAvlwTv.Items
            ' The digits after "ID" give the element number; only numbers from 1 to NElmt are
            ' elements.
            Dim J As Integer = CInt(lItem.Tag.ToString().Substring(2))
            If J > 0 And J <= Selat.NElmt Then lItem.Checked = Selat.IseF(J)
        Next
    End Sub

    Public Sub SelectNode(ByRef Node As TreeNode, ByRef IAndSiblings As Integer, ByRef N As Integer)
        ' Adds every element below Node (and, with IAndSiblings, below its later siblings) in tree order.
        If IAndSiblings = 0 Then lbSel.BeginUpdate()
        ' The full expansion builds the whole subtree, so every element below Node can be reached.
        Expand(Node, 1)
        Dim Pnode As clsPNode = PNodes(Node.Tag.ToString())
        If Pnode.Leaf Then
            AddSelection(Pnode.Ele, N, True)
        ElseIf Node.GetNodeCount(False) > 0 Then
            SelectNode(Node.FirstNode, 1, N)
        ElseIf Selat.ISepNodesLeaves Then
            ' When the deepest group's elements live only in lvAvlwTv, that list is loaded for
            ' Node and all of its rows are added.
            If Node IsNot NodeLast Then Selat.LoadlvAvlwTv(Node)
            SelectLVwTV(N, 1)
        End If
        If IAndSiblings = 0 Then lbSel.EndUpdate()
        ' Siblings are visited only in recursive calls, never for the node the user chose.
        If IAndSiblings <> 0 AndAlso Node.NextNode IsNot Nothing Then SelectNode(Node.NextNode, 1, N)
    End Sub

    Public Sub SelectLVwTVItem(ByRef lItem As ListViewItem, ByRef N As Integer)
        Dim Pnode As clsPNode = LVPnodes(lItem.Tag.ToString())
        If Pnode.Leaf Then
            AddSelection(Pnode.Ele, N, True)
        Else
            ' A group row: select through the tree node of the same value.
            Dim Node As TreeNode = Pnode.ParentNode
            Dim sibling As TreeNode = Node.FirstNode
            ' The loop stops at the last child at the latest, so when no Ele matches, sibling ends
            ' up as the last child.
            For I As Integer = 1 To Node.GetNodeCount(False) - 1
                If CType(PNodes(sibling.Tag.ToString()), clsPNode).Ele = Pnode.Ele Then Exit For
                sibling = sibling.NextNode
            Next
            SelectNode(sibling, 0, N)
            Selat.LoadlvAvlwTv(Node)
        End If
    End Sub

    Public Sub SelectLVwTV(ByRef N As Integer, ByRef ISelAll As Integer)
        ' ISelAll: every row of lvAvlwTv; else the checked or highlighted rows.
        Dim Items As New List(Of ListViewItem)
        For Each lvItem As ListViewItem In lvAvlwTv.Items
            If ISelAll Or lvItem.Checked Or lvItem.Selected Then Items.Add(lvItem)
        Next
        For Each lvItem As ListViewItem In Items
            SelectLVwTVItem(lvItem, N)
        Next
    End Sub

    Public Sub GetSelAddPos(ByRef N As Integer)
        ' After the last selected element, or before the last highlighted row of lbSel.
        N = Selat.Nse + 1
        For I As Integer = 1 To Selat.Nse
            If lbSel.GetSelected(I - 1) Then N = I
        Next
    End Sub

    ''' <summary>
    ''' Inserts IEle at row N of lbSel and in Ise; with bChk set, an element already selected is left out.
    ''' </summary>
    Public Sub AddSelection(ByRef IEle As Integer, ByRef N As Integer, ByVal bChk As Boolean)
        If bChk And Selat.IseF(IEle) Then Exit Sub
        ' Clamps to one past the end: with 5 rows, an N of 9 becomes 6.
        If N > lbSel.Items.Count + 1 Then N = lbSel.Items.Count + 1
        lbSel.Items.Insert(N - 1, Selat.Display(IEle))
        Selat.AddSel(IEle, N)
        ' The next call inserts just after this one.
        N += 1
    End Sub
    Public Sub AddSelections(ByRef IEles() As Integer, ByVal NEles As Integer, ByRef IPos As Integer, ByVal bChk As Boolean)
        For I As Integer = 1 To NEles
            AddSelection(IEles(I), IPos, bChk)
        Next
    End Sub
End Class

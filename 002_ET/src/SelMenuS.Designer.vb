<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelMenuS
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelMenuS))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lbSel = New System.Windows.Forms.ListBox
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cmdSel = New System.Windows.Forms.Button
        Me.cmdDspAll = New System.Windows.Forms.Button
        Me.cmdSrch = New System.Windows.Forms.Button
        Me.SearchMenu = New System.Windows.Forms.ContextMenu
        Me.SearchByName = New System.Windows.Forms.MenuItem
        Me.SearchByAtt = New System.Windows.Forms.MenuItem
        Me.cmdCur = New System.Windows.Forms.Button
        Me.cmdSelAll = New System.Windows.Forms.Button
        Me.cmdOrgiz = New System.Windows.Forms.Button
        Me.chkHier = New System.Windows.Forms.CheckBox
        Me.btnExcel = New System.Windows.Forms.Button
        Me.btnMDAccess = New System.Windows.Forms.Button
        Me.frmMain = New System.Windows.Forms.GroupBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.frmSel = New System.Windows.Forms.Panel
        Me.lvSel = New System.Windows.Forms.ListView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.frmAvl = New System.Windows.Forms.Panel
        Me.lvAvlwTv = New System.Windows.Forms.ListView
        Me.lvAvl = New System.Windows.Forms.ListView
        Me.Splt = New System.Windows.Forms.Panel
        Me.tvAvl = New System.Windows.Forms.TreeView
        Me.lbAvl = New System.Windows.Forms.ListBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.frmMid = New System.Windows.Forms.Panel
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.TabStrip1 = New System.Windows.Forms.TabControl
        Me.HP = New System.Windows.Forms.HelpProvider
        Me.frmMain.SuspendLayout()
        Me.frmSel.SuspendLayout()
        Me.frmAvl.SuspendLayout()
        Me.frmMid.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbSel
        '
        Me.lbSel.AllowDrop = True
        Me.lbSel.BackColor = System.Drawing.SystemColors.Window
        Me.lbSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbSel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lbSel.HorizontalScrollbar = True
        Me.lbSel.IntegralHeight = False
        Me.lbSel.ItemHeight = 14
        Me.lbSel.Location = New System.Drawing.Point(8, 36)
        Me.lbSel.Name = "lbSel"
        Me.lbSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbSel.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbSel.Size = New System.Drawing.Size(225, 306)
        Me.lbSel.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lbSel, "Selected Elements")
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmdPrint.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Location = New System.Drawing.Point(0, 352)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(77, 25)
        Me.cmdPrint.TabIndex = 8
        Me.cmdPrint.Text = "&Print"
        Me.ToolTip1.SetToolTip(Me.cmdPrint, "Display All Available Elements")
        Me.cmdPrint.UseVisualStyleBackColor = False
        Me.cmdPrint.Visible = False
        '
        'cmdSel
        '
        Me.cmdSel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSel.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmdSel.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSel.Location = New System.Drawing.Point(2, 39)
        Me.cmdSel.Name = "cmdSel"
        Me.cmdSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSel.Size = New System.Drawing.Size(77, 25)
        Me.cmdSel.TabIndex = 0
        Me.cmdSel.Text = "&Select->"
        Me.ToolTip1.SetToolTip(Me.cmdSel, "Select/Deselect Hilighted Elements")
        Me.cmdSel.UseVisualStyleBackColor = False
        '
        'cmdDspAll
        '
        Me.cmdDspAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDspAll.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmdDspAll.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDspAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDspAll.Location = New System.Drawing.Point(2, 199)
        Me.cmdDspAll.Name = "cmdDspAll"
        Me.cmdDspAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDspAll.Size = New System.Drawing.Size(77, 25)
        Me.cmdDspAll.TabIndex = 6
        Me.cmdDspAll.Text = "&Display All"
        Me.ToolTip1.SetToolTip(Me.cmdDspAll, "Display All Available Elements")
        Me.cmdDspAll.UseVisualStyleBackColor = False
        '
        'cmdSrch
        '
        Me.cmdSrch.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSrch.ContextMenu = Me.SearchMenu
        Me.cmdSrch.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmdSrch.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSrch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSrch.Location = New System.Drawing.Point(2, 103)
        Me.cmdSrch.Name = "cmdSrch"
        Me.cmdSrch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSrch.Size = New System.Drawing.Size(77, 25)
        Me.cmdSrch.TabIndex = 2
        Me.cmdSrch.Text = "S&earch"
        Me.ToolTip1.SetToolTip(Me.cmdSrch, "Subset Available Elements")
        Me.cmdSrch.UseVisualStyleBackColor = False
        '
        'SearchMenu
        '
        Me.SearchMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.SearchByName, Me.SearchByAtt})
        '
        'SearchByName
        '
        Me.SearchByName.Index = 0
        Me.SearchByName.Text = "By &Name"
        '
        'SearchByAtt
        '
        Me.SearchByAtt.Index = 1
        Me.SearchByAtt.Text = "By &Attribute"
        '
        'cmdCur
        '
        Me.cmdCur.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCur.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmdCur.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCur.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCur.Location = New System.Drawing.Point(2, 135)
        Me.cmdCur.Name = "cmdCur"
        Me.cmdCur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCur.Size = New System.Drawing.Size(77, 25)
        Me.cmdCur.TabIndex = 3
        Me.cmdCur.Text = "C&urrent"
        Me.ToolTip1.SetToolTip(Me.cmdCur, "Subset to Current Selections")
        Me.cmdCur.UseVisualStyleBackColor = False
        '
        'cmdSelAll
        '
        Me.cmdSelAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelAll.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmdSelAll.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelAll.Location = New System.Drawing.Point(2, 71)
        Me.cmdSelAll.Name = "cmdSelAll"
        Me.cmdSelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelAll.Size = New System.Drawing.Size(77, 25)
        Me.cmdSelAll.TabIndex = 1
        Me.cmdSelAll.Text = "Select &All"
        Me.ToolTip1.SetToolTip(Me.cmdSelAll, "Select/Deselect All Elements")
        Me.cmdSelAll.UseVisualStyleBackColor = False
        '
        'cmdOrgiz
        '
        Me.cmdOrgiz.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOrgiz.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmdOrgiz.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOrgiz.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOrgiz.Location = New System.Drawing.Point(2, 167)
        Me.cmdOrgiz.Name = "cmdOrgiz"
        Me.cmdOrgiz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOrgiz.Size = New System.Drawing.Size(77, 25)
        Me.cmdOrgiz.TabIndex = 4
        Me.cmdOrgiz.Text = "Or&ganize"
        Me.ToolTip1.SetToolTip(Me.cmdOrgiz, "Select Organization Order")
        Me.cmdOrgiz.UseVisualStyleBackColor = False
        '
        'chkHier
        '
        Me.chkHier.BackColor = System.Drawing.SystemColors.Control
        Me.chkHier.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chkHier.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHier.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHier.Location = New System.Drawing.Point(2, 328)
        Me.chkHier.Name = "chkHier"
        Me.chkHier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHier.Size = New System.Drawing.Size(77, 25)
        Me.chkHier.TabIndex = 5
        Me.chkHier.Text = "Hierarchy"
        Me.ToolTip1.SetToolTip(Me.chkHier, "Display Hierarchy or Flat list")
        Me.chkHier.UseVisualStyleBackColor = False
        '
        'btnExcel
        '
        Me.btnExcel.BackColor = System.Drawing.SystemColors.Control
        Me.btnExcel.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.btnExcel.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExcel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnExcel.Location = New System.Drawing.Point(2, 231)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnExcel.Size = New System.Drawing.Size(77, 25)
        Me.btnExcel.TabIndex = 7
        Me.btnExcel.Text = "&Excel Out"
        Me.ToolTip1.SetToolTip(Me.btnExcel, "Load Selected Elements in Excel")
        Me.btnExcel.UseVisualStyleBackColor = False
        Me.btnExcel.Visible = False
        '
        'btnMDAccess
        '
        Me.btnMDAccess.BackColor = System.Drawing.SystemColors.Control
        Me.btnMDAccess.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.btnMDAccess.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMDAccess.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMDAccess.Location = New System.Drawing.Point(2, 263)
        Me.btnMDAccess.Name = "btnMDAccess"
        Me.btnMDAccess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnMDAccess.Size = New System.Drawing.Size(77, 25)
        Me.btnMDAccess.TabIndex = 9
        Me.btnMDAccess.Text = "&MDA Out"
        Me.ToolTip1.SetToolTip(Me.btnMDAccess, "Create Multi-Dimensional Access or Sql Server Database")
        Me.btnMDAccess.UseVisualStyleBackColor = False
        Me.btnMDAccess.Visible = False
        '
        'frmMain
        '
        Me.frmMain.BackColor = System.Drawing.SystemColors.Control
        Me.frmMain.Controls.Add(Me.ProgressBar1)
        Me.frmMain.Controls.Add(Me.frmSel)
        Me.frmMain.Controls.Add(Me.frmAvl)
        Me.frmMain.Controls.Add(Me.frmMid)
        Me.frmMain.Controls.Add(Me.btnOK)
        Me.frmMain.Controls.Add(Me.btnHelp)
        Me.frmMain.Controls.Add(Me.btnCancel)
        Me.frmMain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmMain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmMain.Location = New System.Drawing.Point(34, 2)
        Me.frmMain.Name = "frmMain"
        Me.frmMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmMain.Size = New System.Drawing.Size(611, 439)
        Me.frmMain.TabIndex = 0
        Me.frmMain.TabStop = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(7, 410)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(599, 11)
        Me.ProgressBar1.TabIndex = 6
        '
        'frmSel
        '
        Me.frmSel.BackColor = System.Drawing.SystemColors.Control
        Me.frmSel.Controls.Add(Me.lvSel)
        Me.frmSel.Controls.Add(Me.lbSel)
        Me.frmSel.Controls.Add(Me.Label2)
        Me.frmSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmSel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmSel.Location = New System.Drawing.Point(358, 14)
        Me.frmSel.Name = "frmSel"
        Me.frmSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmSel.Size = New System.Drawing.Size(247, 379)
        Me.frmSel.TabIndex = 5
        '
        'lvSel
        '
        Me.lvSel.AllowColumnReorder = True
        Me.lvSel.AllowDrop = True
        Me.lvSel.CheckBoxes = True
        Me.lvSel.FullRowSelect = True
        Me.lvSel.GridLines = True
        Me.lvSel.Location = New System.Drawing.Point(67, 72)
        Me.lvSel.Name = "lvSel"
        Me.lvSel.ShowItemToolTips = True
        Me.lvSel.Size = New System.Drawing.Size(100, 123)
        Me.lvSel.SmallImageList = Me.ImageList1
        Me.lvSel.TabIndex = 1
        Me.lvSel.UseCompatibleStateImageBehavior = False
        Me.lvSel.View = System.Windows.Forms.View.Details
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 340)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(225, 27)
        Me.Label2.TabIndex = 2
        '
        'frmAvl
        '
        Me.frmAvl.BackColor = System.Drawing.SystemColors.Control
        Me.frmAvl.Controls.Add(Me.lvAvlwTv)
        Me.frmAvl.Controls.Add(Me.lvAvl)
        Me.frmAvl.Controls.Add(Me.Splt)
        Me.frmAvl.Controls.Add(Me.tvAvl)
        Me.frmAvl.Controls.Add(Me.lbAvl)
        Me.frmAvl.Controls.Add(Me.Label4)
        Me.frmAvl.Controls.Add(Me.Label5)
        Me.frmAvl.Controls.Add(Me.Label3)
        Me.frmAvl.Controls.Add(Me.Label1)
        Me.frmAvl.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmAvl.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmAvl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmAvl.Location = New System.Drawing.Point(8, 14)
        Me.frmAvl.Name = "frmAvl"
        Me.frmAvl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmAvl.Size = New System.Drawing.Size(247, 379)
        Me.frmAvl.TabIndex = 3
        '
        'lvAvlwTv
        '
        Me.lvAvlwTv.AllowColumnReorder = True
        Me.lvAvlwTv.AllowDrop = True
        Me.lvAvlwTv.CheckBoxes = True
        Me.lvAvlwTv.FullRowSelect = True
        Me.lvAvlwTv.GridLines = True
        Me.lvAvlwTv.Location = New System.Drawing.Point(140, 46)
        Me.lvAvlwTv.Name = "lvAvlwTv"
        Me.lvAvlwTv.ShowItemToolTips = True
        Me.lvAvlwTv.Size = New System.Drawing.Size(101, 169)
        Me.lvAvlwTv.SmallImageList = Me.ImageList1
        Me.lvAvlwTv.TabIndex = 5
        Me.lvAvlwTv.UseCompatibleStateImageBehavior = False
        Me.lvAvlwTv.View = System.Windows.Forms.View.Details
        '
        'lvAvl
        '
        Me.lvAvl.AllowColumnReorder = True
        Me.lvAvl.AllowDrop = True
        Me.lvAvl.CheckBoxes = True
        Me.lvAvl.FullRowSelect = True
        Me.lvAvl.GridLines = True
        Me.lvAvl.Location = New System.Drawing.Point(32, 104)
        Me.lvAvl.Name = "lvAvl"
        Me.lvAvl.ShowItemToolTips = True
        Me.lvAvl.Size = New System.Drawing.Size(100, 175)
        Me.lvAvl.SmallImageList = Me.ImageList1
        Me.lvAvl.TabIndex = 6
        Me.lvAvl.UseCompatibleStateImageBehavior = False
        Me.lvAvl.View = System.Windows.Forms.View.Details
        '
        'Splt
        '
        Me.Splt.BackColor = System.Drawing.SystemColors.Control
        Me.Splt.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.Splt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Splt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Splt.Location = New System.Drawing.Point(128, 16)
        Me.Splt.Name = "Splt"
        Me.Splt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Splt.Size = New System.Drawing.Size(18, 335)
        Me.Splt.TabIndex = 2
        '
        'tvAvl
        '
        Me.tvAvl.AllowDrop = True
        Me.tvAvl.ImageIndex = 0
        Me.tvAvl.ImageList = Me.ImageList1
        Me.tvAvl.Location = New System.Drawing.Point(8, 56)
        Me.tvAvl.Name = "tvAvl"
        Me.tvAvl.SelectedImageIndex = 2
        Me.tvAvl.Size = New System.Drawing.Size(229, 309)
        Me.tvAvl.TabIndex = 4
        '
        'lbAvl
        '
        Me.lbAvl.AllowDrop = True
        Me.lbAvl.BackColor = System.Drawing.SystemColors.Window
        Me.lbAvl.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbAvl.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAvl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lbAvl.HorizontalScrollbar = True
        Me.lbAvl.IntegralHeight = False
        Me.lbAvl.ItemHeight = 14
        Me.lbAvl.Location = New System.Drawing.Point(10, 40)
        Me.lbAvl.Name = "lbAvl"
        Me.lbAvl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbAvl.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbAvl.Size = New System.Drawing.Size(225, 306)
        Me.lbAvl.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(58, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(225, 16)
        Me.Label4.TabIndex = 1
        Me.Label4.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(72, 348)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(225, 28)
        Me.Label5.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(10, 346)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(225, 27)
        Me.Label3.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(10, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(225, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Visible = False
        '
        'frmMid
        '
        Me.frmMid.AllowDrop = True
        Me.frmMid.BackColor = System.Drawing.SystemColors.Control
        Me.frmMid.Controls.Add(Me.btnMDAccess)
        Me.frmMid.Controls.Add(Me.btnExcel)
        Me.frmMid.Controls.Add(Me.cmdPrint)
        Me.frmMid.Controls.Add(Me.cmdSel)
        Me.frmMid.Controls.Add(Me.cmdDspAll)
        Me.frmMid.Controls.Add(Me.cmdSrch)
        Me.frmMid.Controls.Add(Me.cmdCur)
        Me.frmMid.Controls.Add(Me.cmdSelAll)
        Me.frmMid.Controls.Add(Me.cmdOrgiz)
        Me.frmMid.Controls.Add(Me.chkHier)
        Me.frmMid.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.frmMid.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmMid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmMid.Location = New System.Drawing.Point(267, 14)
        Me.frmMid.Name = "frmMid"
        Me.frmMid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmMid.Size = New System.Drawing.Size(80, 378)
        Me.frmMid.TabIndex = 4
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(229, 400)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(69, 25)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Location = New System.Drawing.Point(399, 400)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.Size = New System.Drawing.Size(69, 25)
        Me.btnHelp.TabIndex = 2
        Me.btnHelp.Text = "&Help"
        Me.btnHelp.UseVisualStyleBackColor = False
        Me.btnHelp.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(314, 400)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(69, 25)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'TabStrip1
        '
        Me.TabStrip1.Location = New System.Drawing.Point(0, 72)
        Me.TabStrip1.Name = "TabStrip1"
        Me.TabStrip1.SelectedIndex = 0
        Me.TabStrip1.Size = New System.Drawing.Size(167, 81)
        Me.TabStrip1.TabIndex = 0
        '
        'SelMenuS
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(660, 443)
        Me.Controls.Add(Me.TabStrip1)
        Me.Controls.Add(Me.frmMain)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(99, 76)
        Me.MinimizeBox = False
        Me.Name = "SelMenuS"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.frmMain.ResumeLayout(False)
        Me.frmSel.ResumeLayout(False)
        Me.frmAvl.ResumeLayout(False)
        Me.frmMid.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents lbSel As System.Windows.Forms.ListBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents frmSel As System.Windows.Forms.Panel
    Public WithEvents Splt As System.Windows.Forms.Panel
    Public WithEvents tvAvl As System.Windows.Forms.TreeView
    Public WithEvents lbAvl As System.Windows.Forms.ListBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents frmAvl As System.Windows.Forms.Panel
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdSel As System.Windows.Forms.Button
    Public WithEvents cmdDspAll As System.Windows.Forms.Button
    Public WithEvents cmdSrch As System.Windows.Forms.Button
    Public WithEvents cmdCur As System.Windows.Forms.Button
    Public WithEvents cmdSelAll As System.Windows.Forms.Button
    Public WithEvents cmdOrgiz As System.Windows.Forms.Button
    Public WithEvents chkHier As System.Windows.Forms.CheckBox
    Public WithEvents frmMid As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SearchMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents SearchByName As System.Windows.Forms.MenuItem
    Friend WithEvents SearchByAtt As System.Windows.Forms.MenuItem
    Friend WithEvents lvAvl As System.Windows.Forms.ListView
    Friend WithEvents lvAvlwTv As System.Windows.Forms.ListView
    Friend WithEvents lvSel As System.Windows.Forms.ListView
    Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents btnHelp As System.Windows.Forms.Button
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents frmMain As System.Windows.Forms.GroupBox
    Friend WithEvents TabStrip1 As System.Windows.Forms.TabControl
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents HP As System.Windows.Forms.HelpProvider
    Public WithEvents btnMDAccess As System.Windows.Forms.Button
#End Region 
End Class

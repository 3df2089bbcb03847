<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelMenuS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.HP = New System.Windows.Forms.HelpProvider
        Me.TabStrip1 = New System.Windows.Forms.TabControl
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel
        Me.frmAvl = New System.Windows.Forms.Panel
        Me.splAvl = New System.Windows.Forms.SplitContainer
        Me.tvAvl = New System.Windows.Forms.TreeView
        Me.lbAvl = New System.Windows.Forms.ListBox
        Me.lvAvlwTv = New System.Windows.Forms.ListView
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.frmMid = New System.Windows.Forms.Panel
        Me.cmdSel = New System.Windows.Forms.Button
        Me.cmdSelAll = New System.Windows.Forms.Button
        Me.chkHier = New System.Windows.Forms.CheckBox
        Me.btnExcel = New System.Windows.Forms.Button
        Me.frmSel = New System.Windows.Forms.Panel
        Me.lbSel = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlButtons.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        Me.frmAvl.SuspendLayout()
        Me.splAvl.Panel1.SuspendLayout()
        Me.splAvl.Panel2.SuspendLayout()
        Me.splAvl.SuspendLayout()
        Me.frmMid.SuspendLayout()
        Me.frmSel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1: 0 closed group, 1 open group, 2 selected, 3 element (images added in New)
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        '
        'TabStrip1
        '
        Me.TabStrip1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabStrip1.Name = "TabStrip1"
        Me.TabStrip1.Size = New System.Drawing.Size(640, 24)
        Me.TabStrip1.ShowToolTips = True
        Me.TabStrip1.TabIndex = 0
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(640, 10)
        Me.ProgressBar1.Visible = False
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnOK)
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Controls.Add(Me.btnHelp)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(640, 36)
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(8, 6)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(69, 25)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(83, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(69, 25)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "&Cancel"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(158, 6)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(69, 25)
        Me.btnHelp.TabIndex = 12
        Me.btnHelp.Text = "&Help"
        Me.btnHelp.Visible = False
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 3
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.tlpMain.RowCount = 1
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.frmAvl, 0, 0)
        Me.tlpMain.Controls.Add(Me.frmMid, 1, 0)
        Me.tlpMain.Controls.Add(Me.frmSel, 2, 0)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Name = "tlpMain"
        '
        'frmAvl
        '
        Me.frmAvl.Controls.Add(Me.splAvl)
        Me.frmAvl.Controls.Add(Me.Label3)
        Me.frmAvl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmAvl.Name = "frmAvl"
        '
        'splAvl: the tree or list of available elements, and beside the tree the deepest group's elements
        '
        Me.splAvl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splAvl.Name = "splAvl"
        Me.splAvl.Panel1.Controls.Add(Me.tvAvl)
        Me.splAvl.Panel1.Controls.Add(Me.lbAvl)
        Me.splAvl.Panel2.Controls.Add(Me.lvAvlwTv)
        Me.splAvl.Panel2.Controls.Add(Me.Label4)
        Me.splAvl.Panel2.Controls.Add(Me.Label5)
        Me.splAvl.Panel2Collapsed = True
        '
        'tvAvl
        '
        Me.tvAvl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvAvl.HideSelection = False
        Me.tvAvl.ImageList = Me.ImageList1
        Me.tvAvl.Name = "tvAvl"
        Me.tvAvl.TabIndex = 1
        '
        'lbAvl
        '
        Me.lbAvl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbAvl.HorizontalScrollbar = True
        Me.lbAvl.IntegralHeight = False
        Me.lbAvl.Name = "lbAvl"
        Me.lbAvl.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbAvl.TabIndex = 2
        '
        'lvAvlwTv
        '
        Me.lvAvlwTv.CheckBoxes = True
        Me.lvAvlwTv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvAvlwTv.FullRowSelect = True
        Me.lvAvlwTv.HideSelection = False
        Me.lvAvlwTv.Name = "lvAvlwTv"
        Me.lvAvlwTv.SmallImageList = Me.ImageList1
        Me.lvAvlwTv.TabIndex = 3
        Me.lvAvlwTv.View = System.Windows.Forms.View.Details
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(225, 16)
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(225, 18)
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(225, 18)
        '
        'frmMid
        '
        Me.frmMid.Controls.Add(Me.cmdSel)
        Me.frmMid.Controls.Add(Me.cmdSelAll)
        Me.frmMid.Controls.Add(Me.chkHier)
        Me.frmMid.Controls.Add(Me.btnExcel)
        Me.frmMid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmMid.Name = "frmMid"
        '
        'cmdSel
        '
        Me.cmdSel.Location = New System.Drawing.Point(4, 40)
        Me.cmdSel.Name = "cmdSel"
        Me.cmdSel.Size = New System.Drawing.Size(80, 25)
        Me.cmdSel.TabIndex = 4
        Me.cmdSel.Text = "&Select->"
        '
        'cmdSelAll
        '
        Me.cmdSelAll.Location = New System.Drawing.Point(4, 72)
        Me.cmdSelAll.Name = "cmdSelAll"
        Me.cmdSelAll.Size = New System.Drawing.Size(80, 25)
        Me.cmdSelAll.TabIndex = 5
        Me.cmdSelAll.Text = "Select &All"
        '
        'chkHier
        '
        Me.chkHier.Location = New System.Drawing.Point(4, 104)
        Me.chkHier.Name = "chkHier"
        Me.chkHier.Size = New System.Drawing.Size(80, 25)
        Me.chkHier.TabIndex = 6
        Me.chkHier.Text = "Hierarchy"
        '
        'btnExcel
        '
        Me.btnExcel.Location = New System.Drawing.Point(4, 136)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(80, 25)
        Me.btnExcel.TabIndex = 7
        Me.btnExcel.Text = "&Excel Out"
        Me.btnExcel.Visible = False
        '
        'frmSel
        '
        Me.frmSel.Controls.Add(Me.lbSel)
        Me.frmSel.Controls.Add(Me.Label2)
        Me.frmSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmSel.Name = "frmSel"
        '
        'lbSel
        '
        Me.lbSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbSel.HorizontalScrollbar = True
        Me.lbSel.IntegralHeight = False
        Me.lbSel.Name = "lbSel"
        Me.lbSel.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbSel.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(225, 18)
        '
        'frmSelMenuS
        '
        Me.ClientSize = New System.Drawing.Size(640, 460)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.pnlButtons)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.TabStrip1)
        Me.Name = "frmSelMenuS"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Selection Menu"
        Me.pnlButtons.ResumeLayout(False)
        Me.tlpMain.ResumeLayout(False)
        Me.frmAvl.ResumeLayout(False)
        Me.splAvl.Panel1.ResumeLayout(False)
        Me.splAvl.Panel2.ResumeLayout(False)
        Me.splAvl.ResumeLayout(False)
        Me.frmMid.ResumeLayout(False)
        Me.frmSel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents HP As System.Windows.Forms.HelpProvider
    Friend WithEvents TabStrip1 As System.Windows.Forms.TabControl
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents frmAvl As System.Windows.Forms.Panel
    Friend WithEvents splAvl As System.Windows.Forms.SplitContainer
    Friend WithEvents tvAvl As System.Windows.Forms.TreeView
    Friend WithEvents lbAvl As System.Windows.Forms.ListBox
    Friend WithEvents lvAvlwTv As System.Windows.Forms.ListView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents frmMid As System.Windows.Forms.Panel
    Friend WithEvents cmdSel As System.Windows.Forms.Button
    Friend WithEvents cmdSelAll As System.Windows.Forms.Button
    Friend WithEvents chkHier As System.Windows.Forms.CheckBox
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents frmSel As System.Windows.Forms.Panel
    Friend WithEvents lbSel As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class

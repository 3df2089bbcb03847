<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExcelExport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents HP As System.Windows.Forms.HelpProvider

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExcelExport))
        Me.HP = New System.Windows.Forms.HelpProvider
        Me.grpOkCancel = New System.Windows.Forms.GroupBox
        Me.btnHelp = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbSelected = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.clbColumns = New System.Windows.Forms.CheckedListBox
        Me.grpBtn = New System.Windows.Forms.GroupBox
        Me.btnSelBinary = New System.Windows.Forms.Button
        Me.btnSelectSort = New System.Windows.Forms.Button
        Me.btnUnSelectAll = New System.Windows.Forms.Button
        Me.btnSelectAll = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnAggGrpUnSelAll = New System.Windows.Forms.Button
        Me.btnAggGrpSelAll = New System.Windows.Forms.Button
        Me.chkTotalsOnly = New System.Windows.Forms.CheckBox
        Me.lblDecPlc = New System.Windows.Forms.Label
        Me.nudDecPlc = New System.Windows.Forms.NumericUpDown
        Me.chkJustNum = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.clbAggGrp = New System.Windows.Forms.CheckedListBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.clbAgg = New System.Windows.Forms.CheckedListBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpOkCancel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpBtn.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nudDecPlc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpOkCancel
        '
        Me.grpOkCancel.Controls.Add(Me.btnHelp)
        Me.grpOkCancel.Controls.Add(Me.btnCancel)
        Me.grpOkCancel.Controls.Add(Me.btnOK)
        Me.grpOkCancel.Location = New System.Drawing.Point(56, 472)
        Me.grpOkCancel.Name = "grpOkCancel"
        Me.grpOkCancel.Size = New System.Drawing.Size(294, 42)
        Me.grpOkCancel.TabIndex = 15
        Me.grpOkCancel.TabStop = False
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(189, 15)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(63, 20)
        Me.btnHelp.TabIndex = 4
        Me.btnHelp.Text = "&Help"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(116, 15)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 20)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(42, 15)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(63, 20)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lbSelected)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.clbColumns)
        Me.GroupBox1.Controls.Add(Me.grpBtn)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(9, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(400, 256)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Fields to Export"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(216, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(180, 14)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Selected"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbSelected
        '
        Me.lbSelected.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSelected.Location = New System.Drawing.Point(216, 32)
        Me.lbSelected.Name = "lbSelected"
        Me.lbSelected.Size = New System.Drawing.Size(180, 160)
        Me.lbSelected.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 14)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Available"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'clbColumns
        '
        Me.clbColumns.CheckOnClick = True
        Me.clbColumns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clbColumns.Location = New System.Drawing.Point(16, 32)
        Me.clbColumns.Name = "clbColumns"
        Me.clbColumns.Size = New System.Drawing.Size(180, 154)
        Me.clbColumns.TabIndex = 12
        Me.clbColumns.ThreeDCheckBoxes = True
        '
        'grpBtn
        '
        Me.grpBtn.Controls.Add(Me.btnSelBinary)
        Me.grpBtn.Controls.Add(Me.btnSelectSort)
        Me.grpBtn.Controls.Add(Me.btnUnSelectAll)
        Me.grpBtn.Controls.Add(Me.btnSelectAll)
        Me.grpBtn.Location = New System.Drawing.Point(4, 200)
        Me.grpBtn.Name = "grpBtn"
        Me.grpBtn.Size = New System.Drawing.Size(392, 42)
        Me.grpBtn.TabIndex = 11
        Me.grpBtn.TabStop = False
        '
        'btnSelBinary
        '
        Me.btnSelBinary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelBinary.Location = New System.Drawing.Point(188, 14)
        Me.btnSelBinary.Name = "btnSelBinary"
        Me.btnSelBinary.Size = New System.Drawing.Size(108, 20)
        Me.btnSelBinary.TabIndex = 5
        Me.btnSelBinary.Text = "&Select Binary Flds"
        Me.ToolTip1.SetToolTip(Me.btnSelBinary, "Select Fields that are appear additive")
        '
        'btnSelectSort
        '
        Me.btnSelectSort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectSort.Location = New System.Drawing.Point(80, 14)
        Me.btnSelectSort.Name = "btnSelectSort"
        Me.btnSelectSort.Size = New System.Drawing.Size(108, 20)
        Me.btnSelectSort.TabIndex = 4
        Me.btnSelectSort.Text = "&Select Sort Flds"
        Me.ToolTip1.SetToolTip(Me.btnSelectSort, "Select Fields the Table is Sorted by")
        '
        'btnUnSelectAll
        '
        Me.btnUnSelectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUnSelectAll.Location = New System.Drawing.Point(296, 14)
        Me.btnUnSelectAll.Name = "btnUnSelectAll"
        Me.btnUnSelectAll.Size = New System.Drawing.Size(80, 20)
        Me.btnUnSelectAll.TabIndex = 3
        Me.btnUnSelectAll.Text = "&UnSelect All"
        Me.ToolTip1.SetToolTip(Me.btnUnSelectAll, "UnSelect All Table Fields")
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectAll.Location = New System.Drawing.Point(17, 14)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(63, 20)
        Me.btnSelectAll.TabIndex = 2
        Me.btnSelectAll.Text = "&Select All"
        Me.ToolTip1.SetToolTip(Me.btnSelectAll, "Select All Table Fields")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnAggGrpUnSelAll)
        Me.GroupBox2.Controls.Add(Me.btnAggGrpSelAll)
        Me.GroupBox2.Controls.Add(Me.chkTotalsOnly)
        Me.GroupBox2.Controls.Add(Me.lblDecPlc)
        Me.GroupBox2.Controls.Add(Me.nudDecPlc)
        Me.GroupBox2.Controls.Add(Me.chkJustNum)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.clbAggGrp)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.clbAgg)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(9, 256)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(400, 208)
        Me.GroupBox2.TabIndex = 21
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Select Aggregate Information"
        '
        'btnAggGrpUnSelAll
        '
        Me.btnAggGrpUnSelAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAggGrpUnSelAll.Location = New System.Drawing.Point(104, 168)
        Me.btnAggGrpUnSelAll.Name = "btnAggGrpUnSelAll"
        Me.btnAggGrpUnSelAll.Size = New System.Drawing.Size(80, 20)
        Me.btnAggGrpUnSelAll.TabIndex = 29
        Me.btnAggGrpUnSelAll.Text = "&UnSelect All"
        Me.ToolTip1.SetToolTip(Me.btnAggGrpUnSelAll, "UnSelect All Subtotals")
        '
        'btnAggGrpSelAll
        '
        Me.btnAggGrpSelAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAggGrpSelAll.Location = New System.Drawing.Point(24, 168)
        Me.btnAggGrpSelAll.Name = "btnAggGrpSelAll"
        Me.btnAggGrpSelAll.Size = New System.Drawing.Size(80, 20)
        Me.btnAggGrpSelAll.TabIndex = 28
        Me.btnAggGrpSelAll.Text = "&Select All"
        Me.ToolTip1.SetToolTip(Me.btnAggGrpSelAll, "Select Subtotals on All Sort Fields")
        '
        'chkTotalsOnly
        '
        Me.chkTotalsOnly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTotalsOnly.Location = New System.Drawing.Point(216, 110)
        Me.chkTotalsOnly.Name = "chkTotalsOnly"
        Me.chkTotalsOnly.Size = New System.Drawing.Size(127, 25)
        Me.chkTotalsOnly.TabIndex = 27
        Me.chkTotalsOnly.Text = "Output Totals Only"
        Me.ToolTip1.SetToolTip(Me.chkTotalsOnly, "(not individual rows being aggregated")
        '
        'lblDecPlc
        '
        Me.lblDecPlc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDecPlc.Location = New System.Drawing.Point(257, 162)
        Me.lblDecPlc.Name = "lblDecPlc"
        Me.lblDecPlc.Size = New System.Drawing.Size(114, 14)
        Me.lblDecPlc.TabIndex = 26
        Me.lblDecPlc.Text = "Decimal Places"
        '
        'nudDecPlc
        '
        Me.nudDecPlc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudDecPlc.Location = New System.Drawing.Point(216, 160)
        Me.nudDecPlc.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.nudDecPlc.Name = "nudDecPlc"
        Me.nudDecPlc.Size = New System.Drawing.Size(35, 20)
        Me.nudDecPlc.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.nudDecPlc, "to display in Excel")
        Me.nudDecPlc.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'chkJustNum
        '
        Me.chkJustNum.Checked = True
        Me.chkJustNum.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkJustNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkJustNum.Location = New System.Drawing.Point(216, 135)
        Me.chkJustNum.Name = "chkJustNum"
        Me.chkJustNum.Size = New System.Drawing.Size(127, 18)
        Me.chkJustNum.TabIndex = 24
        Me.chkJustNum.Text = "Just Numeric Fields"
        Me.ToolTip1.SetToolTip(Me.chkJustNum, "Limit the Aggregate Fields available to binary Fields")
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(173, 14)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Subtotal/Break Fields"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'clbAggGrp
        '
        Me.clbAggGrp.CheckOnClick = True
        Me.clbAggGrp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clbAggGrp.Location = New System.Drawing.Point(16, 40)
        Me.clbAggGrp.Name = "clbAggGrp"
        Me.clbAggGrp.Size = New System.Drawing.Size(173, 124)
        Me.clbAggGrp.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.clbAggGrp, "Select the Fields to Create Subtotals for")
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(216, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(173, 14)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Aggregate Fields"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'clbAgg
        '
        Me.clbAgg.CheckOnClick = True
        Me.clbAgg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clbAgg.Location = New System.Drawing.Point(216, 40)
        Me.clbAgg.Name = "clbAgg"
        Me.clbAgg.Size = New System.Drawing.Size(173, 64)
        Me.clbAgg.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.clbAgg, "Select the Fields to Aggregate")
        '
        'frmExcelExport
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(418, 528)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpOkCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HP.SetHelpKeyword(Me, "Excel Export")
        Me.HP.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.HP.SetHelpString(Me, "Excel Export")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExcelExport"
        Me.HP.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Excel Export Specifications"
        Me.grpOkCancel.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpBtn.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.nudDecPlc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpOkCancel As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbSelected As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents clbColumns As System.Windows.Forms.CheckedListBox
    Friend WithEvents grpBtn As System.Windows.Forms.GroupBox
    Friend WithEvents btnSelectSort As System.Windows.Forms.Button
    Friend WithEvents btnUnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkTotalsOnly As System.Windows.Forms.CheckBox
    Friend WithEvents lblDecPlc As System.Windows.Forms.Label
    Friend WithEvents nudDecPlc As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkJustNum As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents clbAggGrp As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents clbAgg As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnAggGrpSelAll As System.Windows.Forms.Button
    Friend WithEvents btnAggGrpUnSelAll As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnSelBinary As System.Windows.Forms.Button
End Class

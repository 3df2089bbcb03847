Partial Class frmCreateTableFromTable
#Region "Windows Form Designer generated code "
  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateTableFromTable))
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.btnAddTables = New System.Windows.Forms.Button
    Me.btnCancel = New System.Windows.Forms.Button
    Me.btnOK = New System.Windows.Forms.Button
    Me.btnSelectFields = New System.Windows.Forms.Button
    Me.lbSelAtr = New System.Windows.Forms.ListBox
    Me.cmbTable = New System.Windows.Forms.ComboBox
    Me.lbAvlAtr = New System.Windows.Forms.ListBox
    Me.btnSelectAllFields = New System.Windows.Forms.Button
    Me.Frame2 = New System.Windows.Forms.GroupBox
    Me.btnClearSelected = New System.Windows.Forms.Button
    Me.Label2 = New System.Windows.Forms.Label
    Me.lblEletabAtr = New System.Windows.Forms.Label
    Me.Frame1 = New System.Windows.Forms.GroupBox
    Me.btnHelp = New System.Windows.Forms.Button
    Me.Frame2.SuspendLayout()
    Me.Frame1.SuspendLayout()
    Me.SuspendLayout()
    '
    'btnAddTables
    '
    Me.btnAddTables.BackColor = System.Drawing.SystemColors.Control
    Me.btnAddTables.Cursor = System.Windows.Forms.Cursors.Default
    Me.btnAddTables.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnAddTables.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnAddTables.Location = New System.Drawing.Point(336, 291)
    Me.btnAddTables.Name = "btnAddTables"
    Me.btnAddTables.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btnAddTables.Size = New System.Drawing.Size(217, 33)
    Me.btnAddTables.TabIndex = 17
    Me.btnAddTables.Text = "Join to Secondary Table(s)"
    Me.ToolTip1.SetToolTip(Me.btnAddTables, "Link additional tables to Base Table Attribute Fields")
    Me.btnAddTables.UseVisualStyleBackColor = False
    '
    'btnCancel
    '
    Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
    Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnCancel.Location = New System.Drawing.Point(258, 420)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btnCancel.Size = New System.Drawing.Size(89, 33)
    Me.btnCancel.TabIndex = 14
    Me.btnCancel.Text = "&Cancel"
    Me.ToolTip1.SetToolTip(Me.btnCancel, "Cancel Element Table Addition")
    Me.btnCancel.UseVisualStyleBackColor = False
    '
    'btnOK
    '
    Me.btnOK.BackColor = System.Drawing.SystemColors.Control
    Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
    Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnOK.Location = New System.Drawing.Point(122, 420)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btnOK.Size = New System.Drawing.Size(89, 33)
    Me.btnOK.TabIndex = 13
    Me.btnOK.Text = "&OK"
    Me.ToolTip1.SetToolTip(Me.btnOK, "Add Element Table")
    Me.btnOK.UseVisualStyleBackColor = False
    '
    'btnSelectFields
    '
    Me.btnSelectFields.BackColor = System.Drawing.SystemColors.Control
    Me.btnSelectFields.Cursor = System.Windows.Forms.Cursors.Default
    Me.btnSelectFields.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnSelectFields.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnSelectFields.Location = New System.Drawing.Point(257, 81)
    Me.btnSelectFields.Name = "btnSelectFields"
    Me.btnSelectFields.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btnSelectFields.Size = New System.Drawing.Size(73, 52)
    Me.btnSelectFields.TabIndex = 12
    Me.btnSelectFields.Text = "Select Fields"
    Me.ToolTip1.SetToolTip(Me.btnSelectFields, "Select Hilighted Available Fields from base Table")
    Me.btnSelectFields.UseVisualStyleBackColor = False
    '
    'lbSelAtr
    '
    Me.lbSelAtr.BackColor = System.Drawing.SystemColors.Window
    Me.lbSelAtr.Cursor = System.Windows.Forms.Cursors.Default
    Me.lbSelAtr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbSelAtr.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lbSelAtr.Location = New System.Drawing.Point(336, 36)
    Me.lbSelAtr.Name = "lbSelAtr"
    Me.lbSelAtr.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lbSelAtr.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    Me.lbSelAtr.Size = New System.Drawing.Size(217, 225)
    Me.lbSelAtr.TabIndex = 6
    Me.ToolTip1.SetToolTip(Me.lbSelAtr, "Selected Element Table Attribute Fields")
    '
    'cmbTable
    '
    Me.cmbTable.BackColor = System.Drawing.SystemColors.Window
    Me.cmbTable.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmbTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbTable.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cmbTable.Location = New System.Drawing.Point(16, 24)
    Me.cmbTable.Name = "cmbTable"
    Me.cmbTable.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmbTable.Size = New System.Drawing.Size(276, 21)
    Me.cmbTable.Sorted = True
    Me.cmbTable.TabIndex = 2
    Me.cmbTable.Text = "cmbTable"
    Me.ToolTip1.SetToolTip(Me.cmbTable, "Select Table to base Element Table on")
    '
    'lbAvlAtr
    '
    Me.lbAvlAtr.BackColor = System.Drawing.SystemColors.Window
    Me.lbAvlAtr.Cursor = System.Windows.Forms.Cursors.Default
    Me.lbAvlAtr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbAvlAtr.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lbAvlAtr.Location = New System.Drawing.Point(34, 36)
    Me.lbAvlAtr.Name = "lbAvlAtr"
    Me.lbAvlAtr.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lbAvlAtr.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    Me.lbAvlAtr.Size = New System.Drawing.Size(217, 225)
    Me.lbAvlAtr.TabIndex = 1
    Me.ToolTip1.SetToolTip(Me.lbAvlAtr, "Available Fields in base Table")
    '
    'btnSelectAllFields
    '
    Me.btnSelectAllFields.BackColor = System.Drawing.SystemColors.Control
    Me.btnSelectAllFields.Cursor = System.Windows.Forms.Cursors.Default
    Me.btnSelectAllFields.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnSelectAllFields.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnSelectAllFields.Location = New System.Drawing.Point(257, 139)
    Me.btnSelectAllFields.Name = "btnSelectAllFields"
    Me.btnSelectAllFields.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btnSelectAllFields.Size = New System.Drawing.Size(73, 52)
    Me.btnSelectAllFields.TabIndex = 20
    Me.btnSelectAllFields.Text = "Select All Fields"
    Me.ToolTip1.SetToolTip(Me.btnSelectAllFields, "Select Hilighted Available Fields from base Table")
    Me.btnSelectAllFields.UseVisualStyleBackColor = False
    '
    'Frame2
    '
    Me.Frame2.BackColor = System.Drawing.SystemColors.Control
    Me.Frame2.Controls.Add(Me.btnSelectAllFields)
    Me.Frame2.Controls.Add(Me.btnClearSelected)
    Me.Frame2.Controls.Add(Me.btnAddTables)
    Me.Frame2.Controls.Add(Me.lbSelAtr)
    Me.Frame2.Controls.Add(Me.Label2)
    Me.Frame2.Controls.Add(Me.lbAvlAtr)
    Me.Frame2.Controls.Add(Me.lblEletabAtr)
    Me.Frame2.Controls.Add(Me.btnSelectFields)
    Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame2.Location = New System.Drawing.Point(9, 73)
    Me.Frame2.Name = "Frame2"
    Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Frame2.Size = New System.Drawing.Size(586, 330)
    Me.Frame2.TabIndex = 3
    Me.Frame2.TabStop = False
    Me.Frame2.Text = "Primay Table Fields"
    '
    'btnClearSelected
    '
    Me.btnClearSelected.Location = New System.Drawing.Point(412, 262)
    Me.btnClearSelected.Name = "btnClearSelected"
    Me.btnClearSelected.Size = New System.Drawing.Size(75, 23)
    Me.btnClearSelected.TabIndex = 19
    Me.btnClearSelected.Text = "Clear"
    Me.btnClearSelected.UseVisualStyleBackColor = True
    '
    'Label2
    '
    Me.Label2.BackColor = System.Drawing.SystemColors.Control
    Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label2.Location = New System.Drawing.Point(34, 16)
    Me.Label2.Name = "Label2"
    Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label2.Size = New System.Drawing.Size(217, 17)
    Me.Label2.TabIndex = 15
    Me.Label2.Text = "Available Attribute Fields"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblEletabAtr
    '
    Me.lblEletabAtr.BackColor = System.Drawing.SystemColors.Control
    Me.lblEletabAtr.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblEletabAtr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblEletabAtr.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblEletabAtr.Location = New System.Drawing.Point(336, 16)
    Me.lblEletabAtr.Name = "lblEletabAtr"
    Me.lblEletabAtr.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblEletabAtr.Size = New System.Drawing.Size(217, 17)
    Me.lblEletabAtr.TabIndex = 11
    Me.lblEletabAtr.Text = "Selected Attribute Fields"
    Me.lblEletabAtr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Frame1
    '
    Me.Frame1.BackColor = System.Drawing.SystemColors.Control
    Me.Frame1.Controls.Add(Me.cmbTable)
    Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame1.Location = New System.Drawing.Point(9, 8)
    Me.Frame1.Name = "Frame1"
    Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Frame1.Size = New System.Drawing.Size(586, 59)
    Me.Frame1.TabIndex = 0
    Me.Frame1.TabStop = False
    Me.Frame1.Text = "Available Primary Tables"
    '
    'btnHelp
    '
    Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
    Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
    Me.btnHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnHelp.Location = New System.Drawing.Point(394, 420)
    Me.btnHelp.Name = "btnHelp"
    Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btnHelp.Size = New System.Drawing.Size(89, 33)
    Me.btnHelp.TabIndex = 15
    Me.btnHelp.Text = "&Help"
    Me.ToolTip1.SetToolTip(Me.btnHelp, "Cancel Element Table Addition")
    Me.btnHelp.UseVisualStyleBackColor = False
    '
    'frmCreateEletabFromTable
    '
    Me.AcceptButton = Me.btnOK
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.CancelButton = Me.btnCancel
    Me.ClientSize = New System.Drawing.Size(605, 467)
    Me.Controls.Add(Me.btnHelp)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnOK)
    Me.Controls.Add(Me.Frame2)
    Me.Controls.Add(Me.Frame1)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Location = New System.Drawing.Point(4, 28)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmCreateEletabFromTable"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Select Primary Database Table Menu"
    Me.Frame2.ResumeLayout(False)
    Me.Frame1.ResumeLayout(False)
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
  Public WithEvents lbSelAtr As System.Windows.Forms.ListBox
  Public WithEvents Frame2 As System.Windows.Forms.GroupBox
  Public WithEvents cmbTable As System.Windows.Forms.ComboBox
  Public WithEvents lbAvlAtr As System.Windows.Forms.ListBox
  Public WithEvents Label2 As System.Windows.Forms.Label
  Public WithEvents Frame1 As System.Windows.Forms.GroupBox
  Public WithEvents btnCancel As System.Windows.Forms.Button
  Public WithEvents btnOK As System.Windows.Forms.Button
  Public WithEvents btnAddTables As System.Windows.Forms.Button
  Public WithEvents btnSelectFields As System.Windows.Forms.Button
  Friend WithEvents btnClearSelected As System.Windows.Forms.Button
  Public WithEvents btnSelectAllFields As System.Windows.Forms.Button
  Public WithEvents btnHelp As System.Windows.Forms.Button
  Public WithEvents lblEletabAtr As System.Windows.Forms.Label
#End Region
End Class

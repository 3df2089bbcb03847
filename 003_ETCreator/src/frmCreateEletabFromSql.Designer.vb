<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateEletabFromSql
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents txtSql As System.Windows.Forms.TextBox
    Public WithEvents txtName As System.Windows.Forms.TextBox
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents lblET As System.Windows.Forms.Label
    Public WithEvents cmbIndexField As System.Windows.Forms.ComboBox
    Public WithEvents _Label1_3 As System.Windows.Forms.Label
    Public WithEvents _Label1_2 As System.Windows.Forms.Label
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents IncTitIdx As System.Windows.Forms.CheckBox
    Public WithEvents btnTestSql As System.Windows.Forms.Button
    Friend WithEvents List2 As System.Windows.Forms.CheckedListBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents chkDateTrunc As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateEletabFromSql))
        Me.txtSql = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblET = New System.Windows.Forms.Label()
        Me.cmbIndexField = New System.Windows.Forms.ComboBox()
        Me._Label1_3 = New System.Windows.Forms.Label()
        Me._Label1_2 = New System.Windows.Forms.Label()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me.IncTitIdx = New System.Windows.Forms.CheckBox()
        Me.btnTestSql = New System.Windows.Forms.Button()
        Me.List2 = New System.Windows.Forms.CheckedListBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkDateTrunc = New System.Windows.Forms.CheckBox()
        Me.lbTitleFields = New System.Windows.Forms.ListBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnTableMenu = New System.Windows.Forms.Button()
        Me.cmbTable = New System.Windows.Forms.ComboBox()
        Me.gbET = New System.Windows.Forms.GroupBox()
        Me.lblDirections = New System.Windows.Forms.Label()
        Me.lblSqlResult = New System.Windows.Forms.Label()
        Me.lblETDirections = New System.Windows.Forms.Label()
        Me.panPrimTables = New System.Windows.Forms.Panel()
        Me.lblTable = New System.Windows.Forms.Label()
        Me.gbET.SuspendLayout()
        Me.panPrimTables.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtSql
        '
        Me.txtSql.Location = New System.Drawing.Point(0, 34)
        Me.txtSql.Multiline = True
        Me.txtSql.Name = "txtSql"
        Me.txtSql.Size = New System.Drawing.Size(549, 91)
        Me.txtSql.TabIndex = 0
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = True
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName.Enabled = False
        Me.txtName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName.Location = New System.Drawing.Point(9, 43)
        Me.txtName.MaxLength = 0
        Me.txtName.Name = "txtName"
        Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName.Size = New System.Drawing.Size(213, 20)
        Me.txtName.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.txtName, "Element Table Name/Title")
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(235, 505)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(80, 27)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Cancel Element Table Definition")
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.Enabled = False
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(108, 505)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(81, 27)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.btnOK, "Add Element Table")
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'lblET
        '
        Me.lblET.BackColor = System.Drawing.SystemColors.Control
        Me.lblET.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblET.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblET.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblET.Location = New System.Drawing.Point(9, 21)
        Me.lblET.Name = "lblET"
        Me.lblET.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblET.Size = New System.Drawing.Size(213, 19)
        Me.lblET.TabIndex = 13
        Me.lblET.Text = "Element Table Name"
        '
        'cmbIndexField
        '
        Me.cmbIndexField.BackColor = System.Drawing.SystemColors.Window
        Me.cmbIndexField.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbIndexField.Enabled = False
        Me.cmbIndexField.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIndexField.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbIndexField.Location = New System.Drawing.Point(9, 89)
        Me.cmbIndexField.Name = "cmbIndexField"
        Me.cmbIndexField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbIndexField.Size = New System.Drawing.Size(216, 22)
        Me.cmbIndexField.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.cmbIndexField, "Element Table Index Field")
        '
        '_Label1_3
        '
        Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(294, 22)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(214, 19)
        Me._Label1_3.TabIndex = 22
        Me._Label1_3.Text = "Attribute Fields"
        '
        '_Label1_2
        '
        Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(10, 114)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(216, 19)
        Me._Label1_2.TabIndex = 20
        Me._Label1_2.Text = "Title Fields"
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(9, 68)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(216, 18)
        Me._Label1_1.TabIndex = 18
        Me._Label1_1.Text = "Index Field"
        '
        'IncTitIdx
        '
        Me.IncTitIdx.BackColor = System.Drawing.SystemColors.Control
        Me.IncTitIdx.Cursor = System.Windows.Forms.Cursors.Default
        Me.IncTitIdx.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IncTitIdx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IncTitIdx.Location = New System.Drawing.Point(294, 174)
        Me.IncTitIdx.Name = "IncTitIdx"
        Me.IncTitIdx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IncTitIdx.Size = New System.Drawing.Size(217, 18)
        Me.IncTitIdx.TabIndex = 23
        Me.IncTitIdx.Text = "Include Index and Title in Attribute Fields"
        Me.ToolTip1.SetToolTip(Me.IncTitIdx, "Include Index and Title in Attribute Fields")
        Me.IncTitIdx.UseVisualStyleBackColor = False
        '
        'btnTestSql
        '
        Me.btnTestSql.BackColor = System.Drawing.SystemColors.Control
        Me.btnTestSql.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnTestSql.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTestSql.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnTestSql.Location = New System.Drawing.Point(26, 195)
        Me.btnTestSql.Name = "btnTestSql"
        Me.btnTestSql.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnTestSql.Size = New System.Drawing.Size(144, 28)
        Me.btnTestSql.TabIndex = 24
        Me.btnTestSql.Text = "&Run Sql Script"
        Me.ToolTip1.SetToolTip(Me.btnTestSql, "Test Entered Sql Statement")
        Me.btnTestSql.UseVisualStyleBackColor = False
        '
        'List2
        '
        Me.List2.CheckOnClick = True
        Me.List2.Location = New System.Drawing.Point(294, 43)
        Me.List2.Name = "List2"
        Me.List2.Size = New System.Drawing.Size(214, 124)
        Me.List2.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.List2, "Select Attribute Fields to include in new Element Table")
        '
        'chkDateTrunc
        '
        Me.chkDateTrunc.BackColor = System.Drawing.SystemColors.Control
        Me.chkDateTrunc.Checked = True
        Me.chkDateTrunc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDateTrunc.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDateTrunc.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDateTrunc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDateTrunc.Location = New System.Drawing.Point(294, 190)
        Me.chkDateTrunc.Name = "chkDateTrunc"
        Me.chkDateTrunc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDateTrunc.Size = New System.Drawing.Size(217, 17)
        Me.chkDateTrunc.TabIndex = 26
        Me.chkDateTrunc.Text = "Date only for DateTime Fields"
        Me.ToolTip1.SetToolTip(Me.chkDateTrunc, "Include Index, Title as Available Attributes in new Element Table")
        Me.chkDateTrunc.UseVisualStyleBackColor = False
        '
        'lbTitleFields
        '
        Me.lbTitleFields.Enabled = False
        Me.lbTitleFields.FormattingEnabled = True
        Me.lbTitleFields.Location = New System.Drawing.Point(9, 136)
        Me.lbTitleFields.Name = "lbTitleFields"
        Me.lbTitleFields.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbTitleFields.Size = New System.Drawing.Size(216, 69)
        Me.lbTitleFields.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.lbTitleFields, "Element Table Title Fields")
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Location = New System.Drawing.Point(361, 505)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.Size = New System.Drawing.Size(80, 27)
        Me.btnHelp.TabIndex = 32
        Me.btnHelp.Text = "&Help"
        Me.ToolTip1.SetToolTip(Me.btnHelp, "Cancel Element Table Definition")
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'btnTableMenu
        '
        Me.btnTableMenu.BackColor = System.Drawing.SystemColors.Control
        Me.btnTableMenu.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnTableMenu.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTableMenu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnTableMenu.Location = New System.Drawing.Point(381, 128)
        Me.btnTableMenu.Name = "btnTableMenu"
        Me.btnTableMenu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnTableMenu.Size = New System.Drawing.Size(144, 28)
        Me.btnTableMenu.TabIndex = 33
        Me.btnTableMenu.Text = "Get Sql from &Table Menu"
        Me.ToolTip1.SetToolTip(Me.btnTableMenu, "Select Table and Fields")
        Me.btnTableMenu.UseVisualStyleBackColor = False
        '
        'cmbTable
        '
        Me.cmbTable.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTable.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTable.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTable.Location = New System.Drawing.Point(136, 7)
        Me.cmbTable.Name = "cmbTable"
        Me.cmbTable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTable.Size = New System.Drawing.Size(276, 21)
        Me.cmbTable.Sorted = True
        Me.cmbTable.TabIndex = 3
        Me.cmbTable.Text = "cmbTable"
        Me.ToolTip1.SetToolTip(Me.cmbTable, "Select Initial Table to create Sql from")
        '
        'gbET
        '
        Me.gbET.Controls.Add(Me.lbTitleFields)
        Me.gbET.Controls.Add(Me.chkDateTrunc)
        Me.gbET.Controls.Add(Me.List2)
        Me.gbET.Controls.Add(Me.cmbIndexField)
        Me.gbET.Controls.Add(Me._Label1_3)
        Me.gbET.Controls.Add(Me._Label1_2)
        Me.gbET.Controls.Add(Me._Label1_1)
        Me.gbET.Controls.Add(Me.IncTitIdx)
        Me.gbET.Controls.Add(Me.txtName)
        Me.gbET.Controls.Add(Me.lblET)
        Me.gbET.Location = New System.Drawing.Point(17, 270)
        Me.gbET.Name = "gbET"
        Me.gbET.Size = New System.Drawing.Size(520, 214)
        Me.gbET.TabIndex = 28
        Me.gbET.TabStop = False
        Me.gbET.Text = "Element Table Information"
        '
        'lblDirections
        '
        Me.lblDirections.Location = New System.Drawing.Point(24, 128)
        Me.lblDirections.Name = "lblDirections"
        Me.lblDirections.Size = New System.Drawing.Size(348, 64)
        Me.lblDirections.TabIndex = 29
        Me.lblDirections.Text = "Enter the Select Sql Script in the above textbox .  Click the 'Run Sql Script' bu" & _
    "tton below to return the Datatable records.  The Button to the right can be used" & _
    " to generate the Sql Script."
        '
        'lblSqlResult
        '
        Me.lblSqlResult.AutoSize = True
        Me.lblSqlResult.Location = New System.Drawing.Point(188, 200)
        Me.lblSqlResult.Name = "lblSqlResult"
        Me.lblSqlResult.Size = New System.Drawing.Size(114, 13)
        Me.lblSqlResult.TabIndex = 30
        Me.lblSqlResult.Text = "Result: Sql not yet run."
        '
        'lblETDirections
        '
        Me.lblETDirections.Location = New System.Drawing.Point(26, 230)
        Me.lblETDirections.Name = "lblETDirections"
        Me.lblETDirections.Size = New System.Drawing.Size(499, 28)
        Me.lblETDirections.TabIndex = 31
        Me.lblETDirections.Text = "After Datatable is returned, Select/Set the Element Table Information.  Then Cli" & _
    "ck 'Ok' to create the Element Table."
        '
        'panPrimTables
        '
        Me.panPrimTables.Controls.Add(Me.lblTable)
        Me.panPrimTables.Controls.Add(Me.cmbTable)
        Me.panPrimTables.Dock = System.Windows.Forms.DockStyle.Top
        Me.panPrimTables.Location = New System.Drawing.Point(0, 0)
        Me.panPrimTables.Name = "panPrimTables"
        Me.panPrimTables.Size = New System.Drawing.Size(549, 35)
        Me.panPrimTables.TabIndex = 36
        '
        'lblTable
        '
        Me.lblTable.AutoSize = True
        Me.lblTable.Location = New System.Drawing.Point(33, 10)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(97, 13)
        Me.lblTable.TabIndex = 36
        Me.lblTable.Tag = ""
        Me.lblTable.Text = "Select Initial Table:"
        '
        'frmCreateEletabFromSql
        '
        Me.AcceptButton = Me.btnTestSql
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(549, 552)
        Me.Controls.Add(Me.panPrimTables)
        Me.Controls.Add(Me.btnTableMenu)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.lblETDirections)
        Me.Controls.Add(Me.lblSqlResult)
        Me.Controls.Add(Me.lblDirections)
        Me.Controls.Add(Me.gbET)
        Me.Controls.Add(Me.btnTestSql)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtSql)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateEletabFromSql"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Element Table Creation Menu"
        Me.gbET.ResumeLayout(False)
        Me.gbET.PerformLayout()
        Me.panPrimTables.ResumeLayout(False)
        Me.panPrimTables.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbTitleFields As System.Windows.Forms.ListBox
    Friend WithEvents gbET As System.Windows.Forms.GroupBox
    Friend WithEvents lblDirections As System.Windows.Forms.Label
    Friend WithEvents lblSqlResult As System.Windows.Forms.Label
    Friend WithEvents lblETDirections As System.Windows.Forms.Label
    Public WithEvents btnHelp As System.Windows.Forms.Button
    Public WithEvents btnTableMenu As System.Windows.Forms.Button
    Friend WithEvents panPrimTables As System.Windows.Forms.Panel
    Friend WithEvents lblTable As System.Windows.Forms.Label
    Public WithEvents cmbTable As System.Windows.Forms.ComboBox
#End Region
End Class

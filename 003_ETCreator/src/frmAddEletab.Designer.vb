<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEletab
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents btnCreateET As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rbSqlStatement As System.Windows.Forms.RadioButton
    Friend WithEvents rbTableMenu As System.Windows.Forms.RadioButton
    Friend WithEvents gbDataSource As System.Windows.Forms.GroupBox
    Friend WithEvents lblDSLocation As System.Windows.Forms.Label
    Friend WithEvents lblDSName As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddEletab))
Me.Frame1 = New System.Windows.Forms.GroupBox
Me.rbSqlStatement = New System.Windows.Forms.RadioButton
Me.rbTableMenu = New System.Windows.Forms.RadioButton
Me.btnCreateET = New System.Windows.Forms.Button
Me.btnCancel = New System.Windows.Forms.Button
Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
Me.btnHelp = New System.Windows.Forms.Button
Me.gbDataSource = New System.Windows.Forms.GroupBox
Me.lblDSLocation = New System.Windows.Forms.Label
Me.lblDSName = New System.Windows.Forms.Label
Me.Label3 = New System.Windows.Forms.Label
Me.Label2 = New System.Windows.Forms.Label
Me.Frame1.SuspendLayout()
Me.gbDataSource.SuspendLayout()
Me.SuspendLayout()
'
'Frame1
'
Me.Frame1.BackColor = System.Drawing.SystemColors.Control
Me.Frame1.Controls.Add(Me.rbSqlStatement)
Me.Frame1.Controls.Add(Me.rbTableMenu)
Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame1.Location = New System.Drawing.Point(15, 97)
Me.Frame1.Name = "Frame1"
Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame1.Size = New System.Drawing.Size(416, 77)
Me.Frame1.TabIndex = 0
Me.Frame1.TabStop = False
Me.Frame1.Text = "Element Table Create Methods"
'
'rbSqlStatement
'
Me.rbSqlStatement.AutoSize = True
Me.rbSqlStatement.Checked = True
Me.rbSqlStatement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.rbSqlStatement.Location = New System.Drawing.Point(16, 19)
Me.rbSqlStatement.Name = "rbSqlStatement"
Me.rbSqlStatement.Size = New System.Drawing.Size(143, 17)
Me.rbSqlStatement.TabIndex = 0
Me.rbSqlStatement.TabStop = True
Me.rbSqlStatement.Text = "Use Sql Statement Menu"
Me.rbSqlStatement.UseVisualStyleBackColor = True
'
'rbTableMenu
'
Me.rbTableMenu.AutoSize = True
Me.rbTableMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.rbTableMenu.Location = New System.Drawing.Point(16, 42)
Me.rbTableMenu.Name = "rbTableMenu"
Me.rbTableMenu.Size = New System.Drawing.Size(104, 17)
Me.rbTableMenu.TabIndex = 1
Me.rbTableMenu.Text = "Use Table Menu"
Me.rbTableMenu.UseVisualStyleBackColor = True
'
'btnCreateET
'
Me.btnCreateET.BackColor = System.Drawing.SystemColors.Control
Me.btnCreateET.Cursor = System.Windows.Forms.Cursors.Default
Me.btnCreateET.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.btnCreateET.ForeColor = System.Drawing.SystemColors.ControlText
Me.btnCreateET.Location = New System.Drawing.Point(44, 190)
Me.btnCreateET.Name = "btnCreateET"
Me.btnCreateET.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.btnCreateET.Size = New System.Drawing.Size(192, 35)
Me.btnCreateET.TabIndex = 3
Me.btnCreateET.Text = "&Create New Element Table"
Me.ToolTip1.SetToolTip(Me.btnCreateET, "Add New Element Table from Sql Select Statement")
Me.btnCreateET.UseVisualStyleBackColor = False
'
'btnCancel
'
Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
Me.btnCancel.Location = New System.Drawing.Point(257, 190)
Me.btnCancel.Name = "btnCancel"
Me.btnCancel.Size = New System.Drawing.Size(63, 35)
Me.btnCancel.TabIndex = 4
Me.btnCancel.Text = "&Cancel"
Me.btnCancel.UseVisualStyleBackColor = False
'
'btnHelp
'
Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
Me.btnHelp.Location = New System.Drawing.Point(341, 190)
Me.btnHelp.Name = "btnHelp"
Me.btnHelp.Size = New System.Drawing.Size(63, 35)
Me.btnHelp.TabIndex = 5
Me.btnHelp.Text = "&Help"
Me.btnHelp.UseVisualStyleBackColor = False
'
'gbDataSource
'
Me.gbDataSource.Controls.Add(Me.lblDSLocation)
Me.gbDataSource.Controls.Add(Me.lblDSName)
Me.gbDataSource.Controls.Add(Me.Label3)
Me.gbDataSource.Controls.Add(Me.Label2)
Me.gbDataSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.gbDataSource.ForeColor = System.Drawing.SystemColors.ControlText
Me.gbDataSource.Location = New System.Drawing.Point(15, 12)
Me.gbDataSource.Name = "gbDataSource"
Me.gbDataSource.Size = New System.Drawing.Size(416, 79)
Me.gbDataSource.TabIndex = 6
Me.gbDataSource.TabStop = False
Me.gbDataSource.Text = "Current Data Source"
'
'lblDSLocation
'
Me.lblDSLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.lblDSLocation.Location = New System.Drawing.Point(147, 40)
Me.lblDSLocation.Name = "lblDSLocation"
Me.lblDSLocation.Size = New System.Drawing.Size(256, 16)
Me.lblDSLocation.TabIndex = 14
'
'lblDSName
'
Me.lblDSName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.lblDSName.Location = New System.Drawing.Point(147, 24)
Me.lblDSName.Name = "lblDSName"
Me.lblDSName.Size = New System.Drawing.Size(256, 16)
Me.lblDSName.TabIndex = 13
'
'Label3
'
Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Label3.Location = New System.Drawing.Point(16, 38)
Me.Label3.Name = "Label3"
Me.Label3.Size = New System.Drawing.Size(118, 16)
Me.Label3.TabIndex = 12
Me.Label3.Text = "Location:"
Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
'
'Label2
'
Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Label2.Location = New System.Drawing.Point(13, 22)
Me.Label2.Name = "Label2"
Me.Label2.Size = New System.Drawing.Size(121, 16)
Me.Label2.TabIndex = 11
Me.Label2.Text = "Name:"
Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
'
'frmAddEletab
'
Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
Me.ClientSize = New System.Drawing.Size(448, 242)
Me.Controls.Add(Me.gbDataSource)
Me.Controls.Add(Me.btnHelp)
Me.Controls.Add(Me.btnCreateET)
Me.Controls.Add(Me.btnCancel)
Me.Controls.Add(Me.Frame1)
Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "frmAddEletab"
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
Me.Text = "Element Table Create Methods"
Me.Frame1.ResumeLayout(False)
Me.Frame1.PerformLayout()
Me.gbDataSource.ResumeLayout(False)
Me.ResumeLayout(False)

End Sub
End Class

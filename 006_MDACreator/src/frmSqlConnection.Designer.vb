<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSqlConnection
    Inherits System.Windows.Forms.Form

    'This form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Form Designer
    'It can be modified using the Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSqlConnection))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.gbAuthType = New System.Windows.Forms.GroupBox()
        Me.gbSqlServerAuth = New System.Windows.Forms.GroupBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtUsername = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rbSqlServerAuth = New System.Windows.Forms.RadioButton()
        Me.rbWindowsAuth = New System.Windows.Forms.RadioButton()
        Me.gbDatabaseLocation = New System.Windows.Forms.GroupBox()
        Me.txtCatalog = New System.Windows.Forms.TextBox()
        Me.lblCatalog = New System.Windows.Forms.Label()
        Me.txtDSN = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gbAuthType.SuspendLayout()
        Me.gbSqlServerAuth.SuspendLayout()
        Me.gbDatabaseLocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(113, 292)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(62, 20)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(193, 292)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 20)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        '
        'gbAuthType
        '
        Me.gbAuthType.Controls.Add(Me.gbSqlServerAuth)
        Me.gbAuthType.Controls.Add(Me.rbSqlServerAuth)
        Me.gbAuthType.Controls.Add(Me.rbWindowsAuth)
        Me.gbAuthType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbAuthType.Location = New System.Drawing.Point(15, 101)
        Me.gbAuthType.Name = "gbAuthType"
        Me.gbAuthType.Size = New System.Drawing.Size(338, 185)
        Me.gbAuthType.TabIndex = 3
        Me.gbAuthType.TabStop = False
        Me.gbAuthType.Text = "Authentication Type"
        '
        'gbSqlServerAuth
        '
        Me.gbSqlServerAuth.Controls.Add(Me.txtPassword)
        Me.gbSqlServerAuth.Controls.Add(Me.Label3)
        Me.gbSqlServerAuth.Controls.Add(Me.txtUsername)
        Me.gbSqlServerAuth.Controls.Add(Me.Label2)
        Me.gbSqlServerAuth.Enabled = False
        Me.gbSqlServerAuth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbSqlServerAuth.Location = New System.Drawing.Point(24, 65)
        Me.gbSqlServerAuth.Name = "gbSqlServerAuth"
        Me.gbSqlServerAuth.Size = New System.Drawing.Size(291, 95)
        Me.gbSqlServerAuth.TabIndex = 2
        Me.gbSqlServerAuth.TabStop = False
        Me.gbSqlServerAuth.Text = "Sql Server Authentication"
        '
        'txtPassword
        '
        Me.txtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(120, 54)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(133, 20)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.Text = "YOUR_PASSWORD"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(25, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 14)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Password:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUsername
        '
        Me.txtUsername.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUsername.Location = New System.Drawing.Point(120, 26)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(133, 20)
        Me.txtUsername.TabIndex = 0
        Me.txtUsername.Text = "PROD"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(22, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 14)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Username:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rbSqlServerAuth
        '
        Me.rbSqlServerAuth.AutoSize = True
        Me.rbSqlServerAuth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbSqlServerAuth.Location = New System.Drawing.Point(28, 42)
        Me.rbSqlServerAuth.Name = "rbSqlServerAuth"
        Me.rbSqlServerAuth.Size = New System.Drawing.Size(145, 17)
        Me.rbSqlServerAuth.TabIndex = 1
        Me.rbSqlServerAuth.Text = "Sql Server Authentication"
        Me.rbSqlServerAuth.UseVisualStyleBackColor = True
        '
        'rbWindowsAuth
        '
        Me.rbWindowsAuth.AutoSize = True
        Me.rbWindowsAuth.Checked = True
        Me.rbWindowsAuth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbWindowsAuth.Location = New System.Drawing.Point(28, 20)
        Me.rbWindowsAuth.Name = "rbWindowsAuth"
        Me.rbWindowsAuth.Size = New System.Drawing.Size(140, 17)
        Me.rbWindowsAuth.TabIndex = 0
        Me.rbWindowsAuth.TabStop = True
        Me.rbWindowsAuth.Text = "Windows Authentication"
        Me.rbWindowsAuth.UseVisualStyleBackColor = True
        '
        'gbDatabaseLocation
        '
        Me.gbDatabaseLocation.Controls.Add(Me.txtCatalog)
        Me.gbDatabaseLocation.Controls.Add(Me.lblCatalog)
        Me.gbDatabaseLocation.Controls.Add(Me.txtDSN)
        Me.gbDatabaseLocation.Controls.Add(Me.Label1)
        Me.gbDatabaseLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDatabaseLocation.Location = New System.Drawing.Point(15, 8)
        Me.gbDatabaseLocation.Name = "gbDatabaseLocation"
        Me.gbDatabaseLocation.Size = New System.Drawing.Size(338, 87)
        Me.gbDatabaseLocation.TabIndex = 2
        Me.gbDatabaseLocation.TabStop = False
        Me.gbDatabaseLocation.Text = "Database Location"
        '
        'txtCatalog
        '
        Me.txtCatalog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCatalog.Location = New System.Drawing.Point(148, 50)
        Me.txtCatalog.Name = "txtCatalog"
        Me.txtCatalog.Size = New System.Drawing.Size(133, 20)
        Me.txtCatalog.TabIndex = 1
        Me.txtCatalog.Text = "SampleDb"
        '
        'lblCatalog
        '
        Me.lblCatalog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCatalog.Location = New System.Drawing.Point(14, 54)
        Me.lblCatalog.Name = "lblCatalog"
        Me.lblCatalog.Size = New System.Drawing.Size(127, 13)
        Me.lblCatalog.TabIndex = 2
        Me.lblCatalog.Text = "Database:"
        Me.lblCatalog.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDSN
        '
        Me.txtDSN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDSN.Location = New System.Drawing.Point(148, 23)
        Me.txtDSN.Name = "txtDSN"
        Me.txtDSN.Size = New System.Drawing.Size(133, 20)
        Me.txtDSN.TabIndex = 0
        Me.txtDSN.Text = "dbserver.example"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(131, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Server:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmSqlConnection
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(369, 327)
        Me.Controls.Add(Me.gbDatabaseLocation)
        Me.Controls.Add(Me.gbAuthType)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSqlConnection"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sql Server Database Connection"
        Me.gbAuthType.ResumeLayout(False)
        Me.gbAuthType.PerformLayout()
        Me.gbSqlServerAuth.ResumeLayout(False)
        Me.gbSqlServerAuth.PerformLayout()
        Me.gbDatabaseLocation.ResumeLayout(False)
        Me.gbDatabaseLocation.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents gbAuthType As System.Windows.Forms.GroupBox
    Friend WithEvents rbSqlServerAuth As System.Windows.Forms.RadioButton
    Friend WithEvents gbDatabaseLocation As System.Windows.Forms.GroupBox
    Friend WithEvents gbSqlServerAuth As System.Windows.Forms.GroupBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCatalog As System.Windows.Forms.TextBox
    Friend WithEvents lblCatalog As System.Windows.Forms.Label
    Friend WithEvents txtDSN As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbWindowsAuth As System.Windows.Forms.RadioButton
End Class

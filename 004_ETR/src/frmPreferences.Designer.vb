Partial Class frmPreferences
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDefSavefileDir As System.Windows.Forms.Button
    Friend WithEvents btnDefDBFolder As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnDefExcel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDefDb As System.Windows.Forms.TextBox
    Friend WithEvents txtDefSF As System.Windows.Forms.TextBox
    Friend WithEvents txtDefEx As System.Windows.Forms.TextBox
    Friend WithEvents btnDefPOD As System.Windows.Forms.Button
    Friend WithEvents txtDefMDA As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMDAccess As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents gbDatabase As System.Windows.Forms.GroupBox
    Friend WithEvents txtSqlServerDatabase As System.Windows.Forms.TextBox
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents txtSqlServerServer As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtSqlServerMDADatabase As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnMDAccess As Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreferences))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtDefSF = New System.Windows.Forms.TextBox()
        Me.btnDefSavefileDir = New System.Windows.Forms.Button()
        Me.btnDefDBFolder = New System.Windows.Forms.Button()
        Me.txtDefDb = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnDefExcel = New System.Windows.Forms.Button()
        Me.txtDefEx = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnDefPOD = New System.Windows.Forms.Button()
        Me.txtDefMDA = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMDAccess = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnMDAccess = New System.Windows.Forms.Button()
        Me.gbDatabase = New System.Windows.Forms.GroupBox()
        Me.txtSqlServerDatabase = New System.Windows.Forms.TextBox()
        Me.label6 = New System.Windows.Forms.Label()
        Me.txtSqlServerServer = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSqlServerMDADatabase = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.gbDatabase.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(181, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Default ETR (.etd) Savefile Folder:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(176, 301)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(62, 26)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(279, 301)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(63, 26)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'txtDefSF
        '
        Me.txtDefSF.Location = New System.Drawing.Point(192, 8)
        Me.txtDefSF.Name = "txtDefSF"
        Me.txtDefSF.Size = New System.Drawing.Size(327, 20)
        Me.txtDefSF.TabIndex = 4
        '
        'btnDefSavefileDir
        '
        Me.btnDefSavefileDir.Location = New System.Drawing.Point(528, 8)
        Me.btnDefSavefileDir.Name = "btnDefSavefileDir"
        Me.btnDefSavefileDir.Size = New System.Drawing.Size(62, 19)
        Me.btnDefSavefileDir.TabIndex = 5
        Me.btnDefSavefileDir.Text = "Browse"
        '
        'btnDefDBFolder
        '
        Me.btnDefDBFolder.Location = New System.Drawing.Point(528, 32)
        Me.btnDefDBFolder.Name = "btnDefDBFolder"
        Me.btnDefDBFolder.Size = New System.Drawing.Size(62, 19)
        Me.btnDefDBFolder.TabIndex = 8
        Me.btnDefDBFolder.Text = "Browse"
        '
        'txtDefDb
        '
        Me.txtDefDb.Location = New System.Drawing.Point(192, 32)
        Me.txtDefDb.Name = "txtDefDb"
        Me.txtDefDb.Size = New System.Drawing.Size(327, 20)
        Me.txtDefDb.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(5, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(181, 20)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Default Database Folder:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDefExcel
        '
        Me.btnDefExcel.Location = New System.Drawing.Point(528, 56)
        Me.btnDefExcel.Name = "btnDefExcel"
        Me.btnDefExcel.Size = New System.Drawing.Size(62, 19)
        Me.btnDefExcel.TabIndex = 11
        Me.btnDefExcel.Text = "Browse"
        '
        'txtDefEx
        '
        Me.txtDefEx.Location = New System.Drawing.Point(192, 56)
        Me.txtDefEx.Name = "txtDefEx"
        Me.txtDefEx.Size = New System.Drawing.Size(327, 20)
        Me.txtDefEx.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(181, 20)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Default Export Excel File Folder:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDefPOD
        '
        Me.btnDefPOD.Location = New System.Drawing.Point(528, 80)
        Me.btnDefPOD.Name = "btnDefPOD"
        Me.btnDefPOD.Size = New System.Drawing.Size(62, 19)
        Me.btnDefPOD.TabIndex = 14
        Me.btnDefPOD.Text = "Browse"
        '
        'txtDefMDA
        '
        Me.txtDefMDA.Location = New System.Drawing.Point(192, 80)
        Me.txtDefMDA.Name = "txtDefMDA"
        Me.txtDefMDA.Size = New System.Drawing.Size(327, 20)
        Me.txtDefMDA.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(181, 20)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Default MDA Database Folder:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMDAccess
        '
        Me.txtMDAccess.Location = New System.Drawing.Point(192, 104)
        Me.txtMDAccess.Name = "txtMDAccess"
        Me.txtMDAccess.Size = New System.Drawing.Size(327, 20)
        Me.txtMDAccess.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(5, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(181, 20)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "MDAccess Program Folder:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnMDAccess
        '
        Me.btnMDAccess.Location = New System.Drawing.Point(528, 104)
        Me.btnMDAccess.Name = "btnMDAccess"
        Me.btnMDAccess.Size = New System.Drawing.Size(62, 19)
        Me.btnMDAccess.TabIndex = 17
        Me.btnMDAccess.Text = "Browse"
        '
        'gbDatabase
        '
        Me.gbDatabase.Controls.Add(Me.txtSqlServerDatabase)
        Me.gbDatabase.Controls.Add(Me.label6)
        Me.gbDatabase.Controls.Add(Me.txtSqlServerServer)
        Me.gbDatabase.Controls.Add(Me.Label7)
        Me.gbDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDatabase.Location = New System.Drawing.Point(25, 181)
        Me.gbDatabase.Name = "gbDatabase"
        Me.gbDatabase.Size = New System.Drawing.Size(565, 97)
        Me.gbDatabase.TabIndex = 36
        Me.gbDatabase.TabStop = False
        Me.gbDatabase.Text = "Default Sql Server Database Values for..."
        '
        'txtSqlServerDatabase
        '
        Me.txtSqlServerDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSqlServerDatabase.Location = New System.Drawing.Point(199, 58)
        Me.txtSqlServerDatabase.Name = "txtSqlServerDatabase"
        Me.txtSqlServerDatabase.Size = New System.Drawing.Size(327, 20)
        Me.txtSqlServerDatabase.TabIndex = 33
        '
        'label6
        '
        Me.label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label6.Location = New System.Drawing.Point(38, 58)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(155, 20)
        Me.label6.TabIndex = 32
        Me.label6.Text = "Input Data Source Database:"
        Me.label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSqlServerServer
        '
        Me.txtSqlServerServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSqlServerServer.Location = New System.Drawing.Point(199, 30)
        Me.txtSqlServerServer.Name = "txtSqlServerServer"
        Me.txtSqlServerServer.Size = New System.Drawing.Size(327, 20)
        Me.txtSqlServerServer.TabIndex = 31
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(95, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(98, 20)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Server:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSqlServerMDADatabase
        '
        Me.txtSqlServerMDADatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSqlServerMDADatabase.Location = New System.Drawing.Point(192, 128)
        Me.txtSqlServerMDADatabase.Name = "txtSqlServerMDADatabase"
        Me.txtSqlServerMDADatabase.Size = New System.Drawing.Size(327, 20)
        Me.txtSqlServerMDADatabase.TabIndex = 35
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(31, 128)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(155, 20)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "Default MDA Database:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(383, 301)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(63, 26)
        Me.btnHelp.TabIndex = 37
        Me.btnHelp.Text = "&Help"
        '
        'frmPreferences
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(623, 344)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.txtSqlServerMDADatabase)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.gbDatabase)
        Me.Controls.Add(Me.btnMDAccess)
        Me.Controls.Add(Me.txtMDAccess)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnDefPOD)
        Me.Controls.Add(Me.txtDefMDA)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnDefExcel)
        Me.Controls.Add(Me.txtDefEx)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnDefDBFolder)
        Me.Controls.Add(Me.txtDefDb)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnDefSavefileDir)
        Me.Controls.Add(Me.txtDefSF)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPreferences"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Element Table Reporter Preferences"
        Me.gbDatabase.ResumeLayout(False)
        Me.gbDatabase.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

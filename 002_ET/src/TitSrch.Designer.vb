<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TitSrch
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents chkRestore As System.Windows.Forms.CheckBox
    Public WithEvents chkWildcards As System.Windows.Forms.CheckBox
    Public WithEvents chkCaseSensitive As System.Windows.Forms.CheckBox
    Public WithEvents optContainsWord As System.Windows.Forms.RadioButton
    Public WithEvents optContainsString As System.Windows.Forms.RadioButton
    Public WithEvents optBeginsWith As System.Windows.Forms.RadioButton
    Public WithEvents btnSearch As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents frmMain As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TitSrch))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSearch = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.frmMain = New System.Windows.Forms.GroupBox
        Me.chkRestore = New System.Windows.Forms.CheckBox
        Me.chkWildcards = New System.Windows.Forms.CheckBox
        Me.chkCaseSensitive = New System.Windows.Forms.CheckBox
        Me.optContainsWord = New System.Windows.Forms.RadioButton
        Me.optContainsString = New System.Windows.Forms.RadioButton
        Me.optBeginsWith = New System.Windows.Forms.RadioButton
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.frmMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.SystemColors.Control
        Me.btnSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSearch.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSearch.Location = New System.Drawing.Point(289, 16)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSearch.Size = New System.Drawing.Size(65, 25)
        Me.btnSearch.TabIndex = 4
        Me.btnSearch.Text = "&Search"
        Me.ToolTip1.SetToolTip(Me.btnSearch, "Find # of Matches")
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(289, 48)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(65, 25)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.btnOK, "Display Matches")
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(19, 84)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(241, 21)
        Me.Text1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Text1, "Text String to Search for")
        '
        'frmMain
        '
        Me.frmMain.BackColor = System.Drawing.SystemColors.Control
        Me.frmMain.Controls.Add(Me.chkRestore)
        Me.frmMain.Controls.Add(Me.chkWildcards)
        Me.frmMain.Controls.Add(Me.chkCaseSensitive)
        Me.frmMain.Controls.Add(Me.optContainsWord)
        Me.frmMain.Controls.Add(Me.optContainsString)
        Me.frmMain.Controls.Add(Me.optBeginsWith)
        Me.frmMain.Controls.Add(Me.btnSearch)
        Me.frmMain.Controls.Add(Me.btnOK)
        Me.frmMain.Controls.Add(Me.btnCancel)
        Me.frmMain.Controls.Add(Me.Text1)
        Me.frmMain.Controls.Add(Me.Label2)
        Me.frmMain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmMain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmMain.Location = New System.Drawing.Point(0, 0)
        Me.frmMain.Name = "frmMain"
        Me.frmMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmMain.Size = New System.Drawing.Size(373, 131)
        Me.frmMain.TabIndex = 0
        Me.frmMain.TabStop = False
        '
        'chkRestore
        '
        Me.chkRestore.BackColor = System.Drawing.SystemColors.Control
        Me.chkRestore.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRestore.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRestore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRestore.Location = New System.Drawing.Point(19, 56)
        Me.chkRestore.Name = "chkRestore"
        Me.chkRestore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRestore.Size = New System.Drawing.Size(133, 21)
        Me.chkRestore.TabIndex = 11
        Me.chkRestore.Text = "Clear/Restore"
        Me.chkRestore.UseVisualStyleBackColor = False
        '
        'chkWildcards
        '
        Me.chkWildcards.BackColor = System.Drawing.SystemColors.Control
        Me.chkWildcards.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWildcards.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWildcards.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWildcards.Location = New System.Drawing.Point(19, 32)
        Me.chkWildcards.Name = "chkWildcards"
        Me.chkWildcards.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWildcards.Size = New System.Drawing.Size(133, 21)
        Me.chkWildcards.TabIndex = 10
        Me.chkWildcards.Text = "'*' and '?' wildcards"
        Me.chkWildcards.UseVisualStyleBackColor = False
        '
        'chkCaseSensitive
        '
        Me.chkCaseSensitive.BackColor = System.Drawing.SystemColors.Control
        Me.chkCaseSensitive.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCaseSensitive.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCaseSensitive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCaseSensitive.Location = New System.Drawing.Point(19, 10)
        Me.chkCaseSensitive.Name = "chkCaseSensitive"
        Me.chkCaseSensitive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCaseSensitive.Size = New System.Drawing.Size(133, 21)
        Me.chkCaseSensitive.TabIndex = 9
        Me.chkCaseSensitive.Text = "Case Sensitive"
        Me.chkCaseSensitive.UseVisualStyleBackColor = False
        '
        'optContainsWord
        '
        Me.optContainsWord.BackColor = System.Drawing.SystemColors.Control
        Me.optContainsWord.Cursor = System.Windows.Forms.Cursors.Default
        Me.optContainsWord.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optContainsWord.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optContainsWord.Location = New System.Drawing.Point(166, 60)
        Me.optContainsWord.Name = "optContainsWord"
        Me.optContainsWord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optContainsWord.Size = New System.Drawing.Size(111, 21)
        Me.optContainsWord.TabIndex = 8
        Me.optContainsWord.TabStop = True
        Me.optContainsWord.Text = "Contains Word"
        Me.optContainsWord.UseVisualStyleBackColor = False
        '
        'optContainsString
        '
        Me.optContainsString.BackColor = System.Drawing.SystemColors.Control
        Me.optContainsString.Cursor = System.Windows.Forms.Cursors.Default
        Me.optContainsString.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optContainsString.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optContainsString.Location = New System.Drawing.Point(166, 34)
        Me.optContainsString.Name = "optContainsString"
        Me.optContainsString.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optContainsString.Size = New System.Drawing.Size(111, 21)
        Me.optContainsString.TabIndex = 7
        Me.optContainsString.TabStop = True
        Me.optContainsString.Text = "Contains String"
        Me.optContainsString.UseVisualStyleBackColor = False
        '
        'optBeginsWith
        '
        Me.optBeginsWith.BackColor = System.Drawing.SystemColors.Control
        Me.optBeginsWith.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBeginsWith.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBeginsWith.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBeginsWith.Location = New System.Drawing.Point(166, 10)
        Me.optBeginsWith.Name = "optBeginsWith"
        Me.optBeginsWith.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBeginsWith.Size = New System.Drawing.Size(111, 21)
        Me.optBeginsWith.TabIndex = 6
        Me.optBeginsWith.TabStop = True
        Me.optBeginsWith.Text = "Begins With"
        Me.optBeginsWith.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(289, 80)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(65, 25)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(19, 106)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(335, 21)
        Me.Label2.TabIndex = 5
        '
        'TitSrch
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(374, 133)
        Me.Controls.Add(Me.frmMain)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(199, 143)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TitSrch"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Search By Display Values"
        Me.frmMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class

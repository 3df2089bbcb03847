<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShwStat
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents HScroll1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblDiskSpace As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lblNumRecs As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblNumCopied As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents lblPercentComplete As System.Windows.Forms.Label
    Public WithEvents SS As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShwStat))
        Me.HScroll1 = New System.Windows.Forms.ProgressBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblDiskSpace = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblNumRecs = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblNumCopied = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblPercentComplete = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SS = New System.Windows.Forms.StatusStrip
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.SS.SuspendLayout()
        Me.SuspendLayout()
        '
        'HScroll1
        '
        Me.HScroll1.Location = New System.Drawing.Point(17, 125)
        Me.HScroll1.Name = "HScroll1"
        Me.HScroll1.Size = New System.Drawing.Size(453, 7)
        Me.HScroll1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(167, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Possible disk space needed"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDiskSpace
        '
        Me.lblDiskSpace.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDiskSpace.Location = New System.Drawing.Point(187, 7)
        Me.lblDiskSpace.Name = "lblDiskSpace"
        Me.lblDiskSpace.Size = New System.Drawing.Size(83, 20)
        Me.lblDiskSpace.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(13, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(167, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Number of items to process"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNumRecs
        '
        Me.lblNumRecs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNumRecs.Location = New System.Drawing.Point(187, 35)
        Me.lblNumRecs.Name = "lblNumRecs"
        Me.lblNumRecs.Size = New System.Drawing.Size(83, 20)
        Me.lblNumRecs.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(167, 20)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Number of items processed"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNumCopied
        '
        Me.lblNumCopied.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNumCopied.Location = New System.Drawing.Point(187, 63)
        Me.lblNumCopied.Name = "lblNumCopied"
        Me.lblNumCopied.Size = New System.Drawing.Size(83, 20)
        Me.lblNumCopied.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(14, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(166, 20)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "% Complete"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPercentComplete
        '
        Me.lblPercentComplete.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPercentComplete.Location = New System.Drawing.Point(187, 91)
        Me.lblPercentComplete.Name = "lblPercentComplete"
        Me.lblPercentComplete.Size = New System.Drawing.Size(83, 20)
        Me.lblPercentComplete.TabIndex = 8
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(280, 7)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(83, 28)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "&Cancel"
        '
        'SS
        '
        Me.SS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.SS.Location = New System.Drawing.Point(0, 145)
        Me.SS.Name = "SS"
        Me.SS.Size = New System.Drawing.Size(495, 22)
        Me.SS.TabIndex = 10
        Me.SS.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 17)
        '
        'frmShwStat
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(495, 167)
        Me.ControlBox = False
        Me.Controls.Add(Me.SS)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblPercentComplete)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblNumCopied)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblNumRecs)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblDiskSpace)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.HScroll1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmShwStat"
        Me.Text = "MDA Database Build Progress"
        Me.SS.ResumeLayout(False)
        Me.SS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

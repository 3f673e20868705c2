<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Comment As System.Windows.Forms.Label
    Friend WithEvents VersionInfo As System.Windows.Forms.Label
    Friend WithEvents Logo As System.Windows.Forms.Label
    Friend WithEvents CoInfo As System.Windows.Forms.Label
    Friend WithEvents Closer As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.Comment = New System.Windows.Forms.Label
        Me.VersionInfo = New System.Windows.Forms.Label
        Me.Logo = New System.Windows.Forms.Label
        Me.CoInfo = New System.Windows.Forms.Label
        Me.Closer = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Comment
        '
        Me.Comment.Location = New System.Drawing.Point(22, 98)
        Me.Comment.Name = "Comment"
        Me.Comment.Size = New System.Drawing.Size(379, 85)
        Me.Comment.TabIndex = 13
        Me.Comment.Text = "Comment"
        '
        'VersionInfo
        '
        Me.VersionInfo.AutoSize = True
        Me.VersionInfo.Location = New System.Drawing.Point(99, 51)
        Me.VersionInfo.Name = "VersionInfo"
        Me.VersionInfo.Size = New System.Drawing.Size(69, 13)
        Me.VersionInfo.TabIndex = 12
        Me.VersionInfo.Text = "Version 0.0.0"
        '
        'Logo
        '
        Me.Logo.AutoSize = True
        Me.Logo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Logo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Logo.Location = New System.Drawing.Point(99, 22)
        Me.Logo.Name = "Logo"
        Me.Logo.Size = New System.Drawing.Size(92, 20)
        Me.Logo.TabIndex = 11
        Me.Logo.Text = "App Name"
        '
        'CoInfo
        '
        Me.CoInfo.Location = New System.Drawing.Point(13, 204)
        Me.CoInfo.Name = "CoInfo"
        Me.CoInfo.Size = New System.Drawing.Size(284, 18)
        Me.CoInfo.TabIndex = 14
        Me.CoInfo.Text = "Company, Copyright, etc."
        '
        'Closer
        '
        Me.Closer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Closer.Location = New System.Drawing.Point(321, 204)
        Me.Closer.Name = "Closer"
        Me.Closer.Size = New System.Drawing.Size(79, 30)
        Me.Closer.TabIndex = 15
        Me.Closer.Text = "&Close"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.tra2
        Me.PictureBox1.Location = New System.Drawing.Point(19, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(70, 70)
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(16, 195)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(384, 3)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        '
        'frmAbout
        '
        Me.AcceptButton = Me.Closer
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.Closer
        Me.ClientSize = New System.Drawing.Size(417, 245)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Closer)
        Me.Controls.Add(Me.CoInfo)
        Me.Controls.Add(Me.Comment)
        Me.Controls.Add(Me.VersionInfo)
        Me.Controls.Add(Me.Logo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About..."
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.grpPropAddr = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtZip = New System.Windows.Forms.TextBox()
        Me.txtState = New System.Windows.Forms.TextBox()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.txtStreet = New System.Windows.Forms.TextBox()
        Me.btnGetEstimate = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtJobId = New System.Windows.Forms.TextBox()
        Me.chkTransfer = New System.Windows.Forms.CheckBox()
        Me.btnHelp = New Branevik.Lib.Gui.HoverButton()
        Me.grpPropAddr.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPropAddr
        '
        Me.grpPropAddr.Controls.Add(Me.Label5)
        Me.grpPropAddr.Controls.Add(Me.Label4)
        Me.grpPropAddr.Controls.Add(Me.Label3)
        Me.grpPropAddr.Controls.Add(Me.Label2)
        Me.grpPropAddr.Controls.Add(Me.txtZip)
        Me.grpPropAddr.Controls.Add(Me.txtState)
        Me.grpPropAddr.Controls.Add(Me.txtCity)
        Me.grpPropAddr.Controls.Add(Me.txtStreet)
        Me.grpPropAddr.Location = New System.Drawing.Point(18, 94)
        Me.grpPropAddr.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grpPropAddr.Name = "grpPropAddr"
        Me.grpPropAddr.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grpPropAddr.Size = New System.Drawing.Size(632, 128)
        Me.grpPropAddr.TabIndex = 0
        Me.grpPropAddr.TabStop = False
        Me.grpPropAddr.Text = "Cost Estimate Property Address"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(472, 82)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 20)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "&Zip:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(364, 82)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 20)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "&State:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 82)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 20)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "City&:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 40)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 20)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "&Street:"
        '
        'txtZip
        '
        Me.txtZip.Location = New System.Drawing.Point(512, 77)
        Me.txtZip.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(106, 26)
        Me.txtZip.TabIndex = 10
        '
        'txtState
        '
        Me.txtState.Location = New System.Drawing.Point(417, 77)
        Me.txtState.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(36, 26)
        Me.txtState.TabIndex = 8
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(75, 77)
        Me.txtCity.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(283, 26)
        Me.txtCity.TabIndex = 6
        '
        'txtStreet
        '
        Me.txtStreet.Location = New System.Drawing.Point(75, 35)
        Me.txtStreet.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtStreet.Name = "txtStreet"
        Me.txtStreet.Size = New System.Drawing.Size(542, 26)
        Me.txtStreet.TabIndex = 4
        '
        'btnGetEstimate
        '
        Me.btnGetEstimate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGetEstimate.Location = New System.Drawing.Point(386, 275)
        Me.btnGetEstimate.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnGetEstimate.Name = "btnGetEstimate"
        Me.btnGetEstimate.Size = New System.Drawing.Size(128, 35)
        Me.btnGetEstimate.TabIndex = 12
        Me.btnGetEstimate.Text = "Get &Estimate"
        Me.btnGetEstimate.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(522, 275)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(128, 35)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 58)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(209, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Cost Estimate &Job Identifier:"
        '
        'txtJobId
        '
        Me.txtJobId.Location = New System.Drawing.Point(230, 54)
        Me.txtJobId.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtJobId.Name = "txtJobId"
        Me.txtJobId.Size = New System.Drawing.Size(418, 26)
        Me.txtJobId.TabIndex = 0
        '
        'chkTransfer
        '
        Me.chkTransfer.AutoSize = True
        Me.chkTransfer.Checked = True
        Me.chkTransfer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTransfer.Location = New System.Drawing.Point(18, 231)
        Me.chkTransfer.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkTransfer.Name = "chkTransfer"
        Me.chkTransfer.Size = New System.Drawing.Size(280, 24)
        Me.chkTransfer.TabIndex = 11
        Me.chkTransfer.Text = "&Transfer Results to Cost Approach"
        Me.chkTransfer.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.BackgroundImage = Global.BRANEVIK.SwiftIntegration.My.Resources.Resources.Help
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHelp.FlatAppearance.BorderSize = 0
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Location = New System.Drawing.Point(614, 8)
        Me.btnHelp.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(36, 37)
        Me.btnHelp.TabIndex = 15
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(668, 324)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.chkTransfer)
        Me.Controls.Add(Me.txtJobId)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnGetEstimate)
        Me.Controls.Add(Me.grpPropAddr)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Marshall & Swift Estimator"
        Me.grpPropAddr.ResumeLayout(False)
        Me.grpPropAddr.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpPropAddr As System.Windows.Forms.GroupBox
    Friend WithEvents btnGetEstimate As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtJobId As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtZip As System.Windows.Forms.TextBox
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents txtStreet As System.Windows.Forms.TextBox
    Friend WithEvents chkTransfer As System.Windows.Forms.CheckBox
    Friend WithEvents btnHelp As [Lib].Gui.HoverButton

End Class

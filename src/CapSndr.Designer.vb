<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CapSndr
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
        Me.OKBtn = New System.Windows.Forms.Button
        Me.CancelBtn = New System.Windows.Forms.Button
        Me.SPWD = New System.Windows.Forms.Panel
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtPWD = New System.Windows.Forms.TextBox
        Me.SID = New System.Windows.Forms.Panel
        Me.lblSenderID = New System.Windows.Forms.Label
        Me.txtID = New System.Windows.Forms.TextBox
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.SPWD.SuspendLayout()
        Me.SID.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OKBtn
        '
        Me.OKBtn.Location = New System.Drawing.Point(142, 97)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(75, 23)
        Me.OKBtn.TabIndex = 1
        Me.OKBtn.Text = "OK"
        Me.OKBtn.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(223, 97)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 2
        Me.CancelBtn.Text = "Cancel"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'SPWD
        '
        Me.SPWD.Controls.Add(Me.lblPassword)
        Me.SPWD.Controls.Add(Me.txtPWD)
        Me.SPWD.Location = New System.Drawing.Point(3, 40)
        Me.SPWD.Name = "SPWD"
        Me.SPWD.Size = New System.Drawing.Size(287, 31)
        Me.SPWD.TabIndex = 1
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(7, 9)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(85, 13)
        Me.lblPassword.TabIndex = 0
        Me.lblPassword.Text = "NEST Password"
        '
        'txtPWD
        '
        Me.txtPWD.Location = New System.Drawing.Point(98, 6)
        Me.txtPWD.Name = "txtPWD"
        Me.txtPWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPWD.Size = New System.Drawing.Size(185, 20)
        Me.txtPWD.TabIndex = 1
        '
        'SID
        '
        Me.SID.Controls.Add(Me.lblSenderID)
        Me.SID.Controls.Add(Me.txtID)
        Me.SID.Location = New System.Drawing.Point(3, 3)
        Me.SID.Name = "SID"
        Me.SID.Size = New System.Drawing.Size(283, 31)
        Me.SID.TabIndex = 0
        '
        'lblSenderID
        '
        Me.lblSenderID.AutoSize = True
        Me.lblSenderID.Location = New System.Drawing.Point(7, 9)
        Me.lblSenderID.Name = "lblSenderID"
        Me.lblSenderID.Size = New System.Drawing.Size(75, 13)
        Me.lblSenderID.TabIndex = 0
        Me.lblSenderID.Text = "NEST User ID"
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(98, 6)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(185, 20)
        Me.txtID.TabIndex = 1
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.SID)
        Me.FlowLayoutPanel1.Controls.Add(Me.SPWD)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(290, 79)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'CapSndr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(304, 129)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.OKBtn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CapSndr"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "   Enter Gateway Credentials"
        Me.SPWD.ResumeLayout(False)
        Me.SPWD.PerformLayout()
        Me.SID.ResumeLayout(False)
        Me.SID.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OKBtn As System.Windows.Forms.Button
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents SPWD As System.Windows.Forms.Panel
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPWD As System.Windows.Forms.TextBox
    Friend WithEvents SID As System.Windows.Forms.Panel
    Friend WithEvents lblSenderID As System.Windows.Forms.Label
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
End Class

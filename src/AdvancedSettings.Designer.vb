<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvancedSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdvancedSettings))
        Me.chkAdminPassword = New System.Windows.Forms.CheckBox()
        Me.chkSubmissionPassword = New System.Windows.Forms.CheckBox()
        Me.chkEnterSndrID = New System.Windows.Forms.CheckBox()
        Me.chkEnterSndrPwd = New System.Windows.Forms.CheckBox()
        Me.AdminPwd = New System.Windows.Forms.TextBox()
        Me.SubPwd = New System.Windows.Forms.TextBox()
        Me.CloseBtn = New System.Windows.Forms.Button()
        Me.chkIncBACCrossRef = New System.Windows.Forms.CheckBox()
        Me.gbSplit = New System.Windows.Forms.GroupBox()
        Me.NoRecs = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkSPFile = New System.Windows.Forms.CheckBox()
        Me.chkGBS = New System.Windows.Forms.CheckBox()
        Me.chkTIL = New System.Windows.Forms.CheckBox()
        Me.chkSS = New System.Windows.Forms.CheckBox()
        Me.chkUPR = New System.Windows.Forms.CheckBox()
        Me.gbExcel = New System.Windows.Forms.GroupBox()
        Me.chkIDF = New System.Windows.Forms.CheckBox()
        Me.gbSec = New System.Windows.Forms.GroupBox()
        Me.gbTest = New System.Windows.Forms.GroupBox()
        Me.gbCSV = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DateFormat = New System.Windows.Forms.TextBox()
        Me.chkNoFPSAddress = New System.Windows.Forms.CheckBox()
        Me.gbBSS = New System.Windows.Forms.GroupBox()
        Me.MaxBatchSize = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkSBS = New System.Windows.Forms.CheckBox()
        Me.gbSplit.SuspendLayout()
        Me.gbExcel.SuspendLayout()
        Me.gbSec.SuspendLayout()
        Me.gbTest.SuspendLayout()
        Me.gbCSV.SuspendLayout()
        Me.gbBSS.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkAdminPassword
        '
        Me.chkAdminPassword.AutoSize = True
        Me.chkAdminPassword.Location = New System.Drawing.Point(6, 19)
        Me.chkAdminPassword.Name = "chkAdminPassword"
        Me.chkAdminPassword.Size = New System.Drawing.Size(180, 17)
        Me.chkAdminPassword.TabIndex = 0
        Me.chkAdminPassword.Text = "Administration password required"
        Me.chkAdminPassword.UseVisualStyleBackColor = True
        '
        'chkSubmissionPassword
        '
        Me.chkSubmissionPassword.AutoSize = True
        Me.chkSubmissionPassword.Location = New System.Drawing.Point(6, 43)
        Me.chkSubmissionPassword.Name = "chkSubmissionPassword"
        Me.chkSubmissionPassword.Size = New System.Drawing.Size(168, 17)
        Me.chkSubmissionPassword.TabIndex = 2
        Me.chkSubmissionPassword.Text = "Submission password required"
        Me.chkSubmissionPassword.UseVisualStyleBackColor = True
        '
        'chkEnterSndrID
        '
        Me.chkEnterSndrID.AutoSize = True
        Me.chkEnterSndrID.Location = New System.Drawing.Point(6, 67)
        Me.chkEnterSndrID.Name = "chkEnterSndrID"
        Me.chkEnterSndrID.Size = New System.Drawing.Size(170, 17)
        Me.chkEnterSndrID.TabIndex = 4
        Me.chkEnterSndrID.Text = "Enter sender ID when required"
        Me.chkEnterSndrID.UseVisualStyleBackColor = True
        '
        'chkEnterSndrPwd
        '
        Me.chkEnterSndrPwd.AutoSize = True
        Me.chkEnterSndrPwd.Location = New System.Drawing.Point(6, 91)
        Me.chkEnterSndrPwd.Name = "chkEnterSndrPwd"
        Me.chkEnterSndrPwd.Size = New System.Drawing.Size(204, 17)
        Me.chkEnterSndrPwd.TabIndex = 5
        Me.chkEnterSndrPwd.Text = "Enter sender password when required"
        Me.chkEnterSndrPwd.UseVisualStyleBackColor = True
        '
        'AdminPwd
        '
        Me.AdminPwd.Location = New System.Drawing.Point(226, 17)
        Me.AdminPwd.MaxLength = 50
        Me.AdminPwd.Name = "AdminPwd"
        Me.AdminPwd.Size = New System.Drawing.Size(191, 20)
        Me.AdminPwd.TabIndex = 1
        '
        'SubPwd
        '
        Me.SubPwd.Location = New System.Drawing.Point(226, 41)
        Me.SubPwd.MaxLength = 50
        Me.SubPwd.Name = "SubPwd"
        Me.SubPwd.Size = New System.Drawing.Size(191, 20)
        Me.SubPwd.TabIndex = 3
        '
        'CloseBtn
        '
        Me.CloseBtn.Location = New System.Drawing.Point(380, 456)
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.Size = New System.Drawing.Size(75, 23)
        Me.CloseBtn.TabIndex = 8
        Me.CloseBtn.Text = "Close"
        Me.CloseBtn.UseVisualStyleBackColor = True
        '
        'chkIncBACCrossRef
        '
        Me.chkIncBACCrossRef.AutoSize = True
        Me.chkIncBACCrossRef.Location = New System.Drawing.Point(18, 359)
        Me.chkIncBACCrossRef.Name = "chkIncBACCrossRef"
        Me.chkIncBACCrossRef.Size = New System.Drawing.Size(168, 17)
        Me.chkIncBACCrossRef.TabIndex = 4
        Me.chkIncBACCrossRef.Text = "Include BACS cross reference"
        Me.chkIncBACCrossRef.UseVisualStyleBackColor = True
        '
        'gbSplit
        '
        Me.gbSplit.Controls.Add(Me.NoRecs)
        Me.gbSplit.Controls.Add(Me.Label1)
        Me.gbSplit.Controls.Add(Me.chkSPFile)
        Me.gbSplit.Location = New System.Drawing.Point(12, 382)
        Me.gbSplit.Name = "gbSplit"
        Me.gbSplit.Size = New System.Drawing.Size(237, 68)
        Me.gbSplit.TabIndex = 5
        Me.gbSplit.TabStop = False
        Me.gbSplit.Text = " Split large submissions into smaller file sizes "
        '
        'NoRecs
        '
        Me.NoRecs.Location = New System.Drawing.Point(171, 35)
        Me.NoRecs.Name = "NoRecs"
        Me.NoRecs.Size = New System.Drawing.Size(45, 20)
        Me.NoRecs.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Number of records per file"
        '
        'chkSPFile
        '
        Me.chkSPFile.BackColor = System.Drawing.SystemColors.Control
        Me.chkSPFile.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSPFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSPFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSPFile.Location = New System.Drawing.Point(6, 18)
        Me.chkSPFile.Name = "chkSPFile"
        Me.chkSPFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSPFile.Size = New System.Drawing.Size(180, 17)
        Me.chkSPFile.TabIndex = 0
        Me.chkSPFile.Text = "Are the files to be split"
        Me.chkSPFile.UseVisualStyleBackColor = False
        '
        'chkGBS
        '
        Me.chkGBS.BackColor = System.Drawing.SystemColors.Control
        Me.chkGBS.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGBS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGBS.Location = New System.Drawing.Point(6, 19)
        Me.chkGBS.Name = "chkGBS"
        Me.chkGBS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGBS.Size = New System.Drawing.Size(288, 17)
        Me.chkGBS.TabIndex = 0
        Me.chkGBS.Text = "Generate and output BACS random string to Excel file"
        Me.chkGBS.UseVisualStyleBackColor = False
        '
        'chkTIL
        '
        Me.chkTIL.BackColor = System.Drawing.SystemColors.Control
        Me.chkTIL.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTIL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTIL.Location = New System.Drawing.Point(6, 42)
        Me.chkTIL.Name = "chkTIL"
        Me.chkTIL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTIL.Size = New System.Drawing.Size(97, 17)
        Me.chkTIL.TabIndex = 1
        Me.chkTIL.Text = "Test In Live"
        Me.chkTIL.UseVisualStyleBackColor = False
        '
        'chkSS
        '
        Me.chkSS.BackColor = System.Drawing.SystemColors.Control
        Me.chkSS.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSS.Location = New System.Drawing.Point(6, 19)
        Me.chkSS.Name = "chkSS"
        Me.chkSS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSS.Size = New System.Drawing.Size(129, 17)
        Me.chkSS.TabIndex = 0
        Me.chkSS.Text = "Submit to Test Server"
        Me.chkSS.UseVisualStyleBackColor = False
        '
        'chkUPR
        '
        Me.chkUPR.BackColor = System.Drawing.SystemColors.Control
        Me.chkUPR.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUPR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUPR.Location = New System.Drawing.Point(6, 42)
        Me.chkUPR.Name = "chkUPR"
        Me.chkUPR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUPR.Size = New System.Drawing.Size(288, 17)
        Me.chkUPR.TabIndex = 1
        Me.chkUPR.Text = "Use PAYE Ref from import spreadsheet"
        Me.chkUPR.UseVisualStyleBackColor = False
        '
        'gbExcel
        '
        Me.gbExcel.Controls.Add(Me.chkIDF)
        Me.gbExcel.Controls.Add(Me.chkGBS)
        Me.gbExcel.Controls.Add(Me.chkUPR)
        Me.gbExcel.Location = New System.Drawing.Point(12, 135)
        Me.gbExcel.Name = "gbExcel"
        Me.gbExcel.Size = New System.Drawing.Size(298, 93)
        Me.gbExcel.TabIndex = 1
        Me.gbExcel.TabStop = False
        Me.gbExcel.Text = " Excel Import Options "
        '
        'chkIDF
        '
        Me.chkIDF.BackColor = System.Drawing.SystemColors.Control
        Me.chkIDF.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIDF.Location = New System.Drawing.Point(6, 65)
        Me.chkIDF.Name = "chkIDF"
        Me.chkIDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIDF.Size = New System.Drawing.Size(288, 17)
        Me.chkIDF.TabIndex = 2
        Me.chkIDF.Text = "Ignore date format"
        Me.chkIDF.UseVisualStyleBackColor = False
        '
        'gbSec
        '
        Me.gbSec.Controls.Add(Me.chkAdminPassword)
        Me.gbSec.Controls.Add(Me.chkSubmissionPassword)
        Me.gbSec.Controls.Add(Me.chkEnterSndrID)
        Me.gbSec.Controls.Add(Me.chkEnterSndrPwd)
        Me.gbSec.Controls.Add(Me.AdminPwd)
        Me.gbSec.Controls.Add(Me.SubPwd)
        Me.gbSec.Location = New System.Drawing.Point(12, 12)
        Me.gbSec.Name = "gbSec"
        Me.gbSec.Size = New System.Drawing.Size(443, 117)
        Me.gbSec.TabIndex = 0
        Me.gbSec.TabStop = False
        Me.gbSec.Text = " Security Settings "
        '
        'gbTest
        '
        Me.gbTest.Controls.Add(Me.chkSS)
        Me.gbTest.Controls.Add(Me.chkTIL)
        Me.gbTest.Location = New System.Drawing.Point(255, 382)
        Me.gbTest.Name = "gbTest"
        Me.gbTest.Size = New System.Drawing.Size(200, 68)
        Me.gbTest.TabIndex = 6
        Me.gbTest.TabStop = False
        Me.gbTest.Text = " Testing Options "
        '
        'gbCSV
        '
        Me.gbCSV.Controls.Add(Me.Label2)
        Me.gbCSV.Controls.Add(Me.DateFormat)
        Me.gbCSV.Location = New System.Drawing.Point(12, 234)
        Me.gbCSV.Name = "gbCSV"
        Me.gbCSV.Size = New System.Drawing.Size(232, 47)
        Me.gbCSV.TabIndex = 2
        Me.gbCSV.TabStop = False
        Me.gbCSV.Text = " CSV Import Options"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "CSV date format"
        '
        'DateFormat
        '
        Me.DateFormat.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DateFormat.Location = New System.Drawing.Point(110, 17)
        Me.DateFormat.MaxLength = 50
        Me.DateFormat.Name = "DateFormat"
        Me.DateFormat.Size = New System.Drawing.Size(112, 20)
        Me.DateFormat.TabIndex = 1
        '
        'chkNoFPSAddress
        '
        Me.chkNoFPSAddress.AutoSize = True
        Me.chkNoFPSAddress.Location = New System.Drawing.Point(18, 456)
        Me.chkNoFPSAddress.Name = "chkNoFPSAddress"
        Me.chkNoFPSAddress.Size = New System.Drawing.Size(116, 17)
        Me.chkNoFPSAddress.TabIndex = 7
        Me.chkNoFPSAddress.Text = "chkNoFPSAddress"
        Me.chkNoFPSAddress.UseVisualStyleBackColor = True
        '
        'gbBSS
        '
        Me.gbBSS.Controls.Add(Me.MaxBatchSize)
        Me.gbBSS.Controls.Add(Me.Label3)
        Me.gbBSS.Controls.Add(Me.chkSBS)
        Me.gbBSS.Location = New System.Drawing.Point(12, 287)
        Me.gbBSS.Name = "gbBSS"
        Me.gbBSS.Size = New System.Drawing.Size(232, 66)
        Me.gbBSS.TabIndex = 3
        Me.gbBSS.TabStop = False
        Me.gbBSS.Text = " Bulk Submission Settings "
        '
        'MaxBatchSize
        '
        Me.MaxBatchSize.Location = New System.Drawing.Point(175, 36)
        Me.MaxBatchSize.Name = "MaxBatchSize"
        Me.MaxBatchSize.Size = New System.Drawing.Size(45, 20)
        Me.MaxBatchSize.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Maximum batch size"
        '
        'chkSBS
        '
        Me.chkSBS.AutoSize = True
        Me.chkSBS.BackColor = System.Drawing.SystemColors.Control
        Me.chkSBS.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSBS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSBS.Location = New System.Drawing.Point(10, 19)
        Me.chkSBS.Name = "chkSBS"
        Me.chkSBS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSBS.Size = New System.Drawing.Size(186, 17)
        Me.chkSBS.TabIndex = 0
        Me.chkSBS.Text = "Split bulk Submission into batches"
        Me.chkSBS.UseVisualStyleBackColor = False
        '
        'AdvancedSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(467, 503)
        Me.Controls.Add(Me.gbBSS)
        Me.Controls.Add(Me.chkNoFPSAddress)
        Me.Controls.Add(Me.gbCSV)
        Me.Controls.Add(Me.gbTest)
        Me.Controls.Add(Me.gbSec)
        Me.Controls.Add(Me.gbExcel)
        Me.Controls.Add(Me.gbSplit)
        Me.Controls.Add(Me.chkIncBACCrossRef)
        Me.Controls.Add(Me.CloseBtn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdvancedSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "   Advanced Settings"
        Me.gbSplit.ResumeLayout(False)
        Me.gbSplit.PerformLayout()
        Me.gbExcel.ResumeLayout(False)
        Me.gbSec.ResumeLayout(False)
        Me.gbSec.PerformLayout()
        Me.gbTest.ResumeLayout(False)
        Me.gbCSV.ResumeLayout(False)
        Me.gbCSV.PerformLayout()
        Me.gbBSS.ResumeLayout(False)
        Me.gbBSS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkAdminPassword As CheckBox
    Friend WithEvents chkSubmissionPassword As CheckBox
    Friend WithEvents chkEnterSndrID As CheckBox
    Friend WithEvents chkEnterSndrPwd As CheckBox
    Friend WithEvents AdminPwd As TextBox
    Friend WithEvents SubPwd As TextBox
    Friend WithEvents CloseBtn As Button
    Friend WithEvents chkIncBACCrossRef As CheckBox
    Friend WithEvents gbSplit As GroupBox
    Friend WithEvents NoRecs As TextBox
    Friend WithEvents Label1 As Label
    Public WithEvents chkSPFile As CheckBox
    Public WithEvents chkGBS As CheckBox
    Public WithEvents chkTIL As CheckBox
    Public WithEvents chkSS As CheckBox
    Public WithEvents chkUPR As CheckBox
    Friend WithEvents gbExcel As GroupBox
    Friend WithEvents gbSec As GroupBox
    Friend WithEvents gbTest As GroupBox
    Public WithEvents chkIDF As CheckBox
    Friend WithEvents gbCSV As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents DateFormat As TextBox
    Friend WithEvents chkNoFPSAddress As CheckBox
    Friend WithEvents gbBSS As GroupBox
    Friend WithEvents MaxBatchSize As TextBox
    Friend WithEvents Label3 As Label
    Public WithEvents chkSBS As CheckBox
End Class

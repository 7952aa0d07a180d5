''' <summary>
''' A dialog that copies an AdvSettings object's values into its controls when Ptr is assigned, and
''' writes them back only when the form closes with valid input. The Ptr setter also chooses which
''' group boxes show, and where they sit, from the object's AppRef, then sizes the form from the
''' close button's position. FormClosing runs its checks in a fixed order, cancels the close on the
''' first failure, and otherwise saves the fields that belong to that AppRef. CheckedChanged
''' handlers keep the password, split-file and batch-size boxes read-only while their checkbox is
''' clear, and keep chkSS and chkTIL mutually exclusive.
''' </summary>
Friend Class AdvancedSettings
    Private m_Ptr As AdvSettings
    Public ProcEOY As GalraNex.Delegates.EndOfYearProcess

    Private IsPayroll As Boolean

    ''' <summary>
    ''' FormClosing reads and writes m_Ptr, so this must be assigned before the form closes.
    ''' </summary>
    WriteOnly Property Ptr() As AdvSettings
        Set(ByVal Value As AdvSettings)
            m_Ptr = Value
            AdminPwd.Text = m_Ptr.AdminPassword
            SubPwd.Text = m_Ptr.SubmissionPassword
            chkAdminPassword.Checked = m_Ptr.RequireAdminPassword
            chkSubmissionPassword.Checked = m_Ptr.RequireSubmissionPassword
            chkEnterSndrID.Checked = m_Ptr.ReqSenderID
            chkEnterSndrPwd.Checked = m_Ptr.ReqSenderPassword
            chkIncBACCrossRef.Checked = m_Ptr.ShowBACSXRefBtn
            Dim BACS As Boolean = m_Ptr.BACS
            chkIncBACCrossRef.Visible = BACS
            chkIncBACCrossRef.Enabled = m_Ptr.BACSEnabled
            ' Only the string "1" ticks these boxes; any other value, including empty, leaves them
            ' clear. If both flags are "1", ticking chkTIL on the next line makes its handler
            ' clear chkSS, so chkTIL wins.
            chkSS.CheckState = IIf(m_Ptr.SERVSTAT = "1", System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
            chkTIL.CheckState = IIf(m_Ptr.TESTINLIVE = "1", System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
            chkUPR.Checked = m_Ptr.UsePAYERefFromSS
            chkIDF.Checked = m_Ptr.IgnoreFormat
            DateFormat.Text = m_Ptr.DateFormat
            ' A positive count turns batching on and shows the count; zero or negative turns it
            ' off with an empty box. SetSBS is called directly because CheckedChanged fires only
            ' when the value actually changes, so the read-only state would otherwise be left
            ' stale.
            Dim NRPB As Integer = m_Ptr.NoRecPerBatch
            If NRPB > 0 Then
                chkSBS.Checked = True : SetSBS() : MaxBatchSize.Text = NRPB
            Else
                chkSBS.Checked = False : SetSBS() : MaxBatchSize.Text = ""
            End If

            ' Called directly for the same reason as SetSBS: the password boxes' read-only state
            ' must match the checkboxes even when assigning Checked raised no event.
            SetSP() : SetAP()

            IsPayroll = Value.AppRef.StartsWith("PRBASIC1")

            ' RTIPRO1 shows every group. Positions sit 23 pixels lower when BACS is true, since
            ' chkIncBACCrossRef is then visible; for example, CloseBtn at 451 gives a form height
            ' of 515.
            If Value.AppRef = "RTIPRO1" Then
                chkGBS.Checked = m_Ptr.GenBACSRes
                chkSPFile.Checked = m_Ptr.SplitFiles
                If chkSPFile.Checked Then
                    NoRecs.Text = m_Ptr.RecordsPerFile
                Else
                    NoRecs.Text = ""
                End If
                gbExcel.Visible = True
                chkGBS.Visible = True
                chkUPR.Visible = True
                chkIDF.Visible = True
                gbCSV.Visible = True
                gbSplit.Visible = True
                gbTest.Visible = True
                If BACS Then
                    gbSplit.Top = 382
                    gbTest.Top = 382
                    CloseBtn.Top = 451
                Else
                    gbSplit.Top = 359
                    gbTest.Top = 359
                    CloseBtn.Top = 428
                End If
                gbBSS.Visible = True
                chkNoFPSAddress.Visible = False
                setCtrl()
            ElseIf Value.AppRef = "RTIEYU1" Then
                chkGBS.Checked = m_Ptr.GenBACSRes
                chkSPFile.Checked = m_Ptr.SplitFiles
                If chkSPFile.Checked Then
                    NoRecs.Text = m_Ptr.RecordsPerFile
                Else
                    NoRecs.Text = ""
                End If
                gbExcel.Visible = True
                chkGBS.Visible = False
                chkUPR.Visible = False
                chkIDF.Visible = True
                gbCSV.Visible = False
                chkIDF.Top = 19
                gbExcel.Height = 39
                chkIncBACCrossRef.Visible = False
                gbSplit.Visible = True
                gbTest.Visible = True
                gbSplit.Top = 180
                gbTest.Top = 180
                CloseBtn.Top = 254
                chkNoFPSAddress.Visible = False
                gbBSS.Visible = False
                setCtrl()
            ElseIf Value.AppRef = "RTILITE1" Then
                gbExcel.Visible = True
                chkGBS.Visible = False
                chkUPR.Visible = True
                chkIDF.Visible = True
                gbCSV.Visible = False
                chkUPR.Top = 19
                chkIDF.Top = 42
                gbExcel.Height = 62
                chkIncBACCrossRef.Top = 211
                If BACS Then
                    CloseBtn.Top = 207
                Else
                    CloseBtn.Top = 182
                End If
                chkNoFPSAddress.Visible = False
                gbSplit.Visible = False
                gbBSS.Visible = True
                gbTest.Visible = False
            Else
                chkNoFPSAddress.Checked = m_Ptr.NoFPSAddress

                gbExcel.Visible = False
                gbCSV.Visible = False
                gbSplit.Visible = False
                gbTest.Visible = False

                chkIncBACCrossRef.Top = 139

                chkNoFPSAddress.Visible = True

                If Value.AppRef = "PRBASIC1P" Then
                    chkNoFPSAddress.Text = "Do not include pensioner address on Full Payment Submission"
                Else
                    chkNoFPSAddress.Text = "Do not include employee address on Full Payment Submission"
                End If

                chkNoFPSAddress.Top = 162
                gbBSS.Visible = False
                CloseBtn.Top = 158
            End If
            ' The form ends 64 pixels below the close button's top, e.g. 158 + 64 = 222 for the
            ' last branch.
            Me.Height = CloseBtn.Top + 64

        End Set
    End Property

    ''' <summary>
    ''' Checks run in order and only the first failure is reported; setting e.Cancel keeps the form
    ''' open so the user can correct it. A two-character password fails and three passes.
    ''' </summary>
    Private Sub AdvancedSettings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim SettingsAreValid As Boolean = False
        If chkAdminPassword.Checked = True AndAlso AdminPwd.TextLength < 3 Then
            MsgBox("Please enter an [Administrator Password] with a minimum length of 3 characters.", MsgBoxStyle.Information, "   Invalid Password")
            AdminPwd.Focus()
        ElseIf chkSubmissionPassword.Checked = True AndAlso SubPwd.TextLength < 3 Then
            MsgBox("Please enter a [Submission Password] with a minimum length of 3 characters.", MsgBoxStyle.Information, "   Invalid Password")
            SubPwd.Focus()
        ElseIf chkUPR.Visible AndAlso chkUPR.Checked = True And chkSPFile.Checked = True Then
            MsgBox("The [Split Submission Files] and [Use PAYE Ref from import spreadsheet] options cannot both be selected.", MsgBoxStyle.Information, "   Invalid Option")
        ElseIf gbCSV.Visible = True AndAlso ValidDateString(DateFormat.Text) = False Then
            MsgBox("Please enter a valid CSV Date format.  e.g. DD/MM/YYYY, YYYY-MM-DD or DD.MM.YYYY", MsgBoxStyle.Information, "   Invalid Option")
            DateFormat.Focus()
        ElseIf gbBSS.Visible = True AndAlso chkSBS.Checked = True AndAlso MaxBatchSize.Text = "" Then
            MsgBox("The enter a  valid [Maximum batch size] ", MsgBoxStyle.Information, "   Invalid Value")
        Else
            SettingsAreValid = True
        End If
        If SettingsAreValid Then
            'save values
            m_Ptr.AdminPassword = IIf(chkAdminPassword.Checked, AdminPwd.Text, "")
            m_Ptr.SubmissionPassword = IIf(chkSubmissionPassword.Checked, SubPwd.Text, "")
            m_Ptr.ReqSenderID = chkEnterSndrID.Checked
            m_Ptr.ReqSenderPassword = chkEnterSndrPwd.Checked
            m_Ptr.ShowBACSXRefBtn = chkIncBACCrossRef.Checked
            ' Hidden checkboxes leave the stored values untouched rather than saving their unseen
            ' state.
            If chkUPR.Visible Then m_Ptr.UsePAYERefFromSS = chkUPR.Checked
            If chkIDF.Visible Then m_Ptr.IgnoreFormat = chkIDF.Checked
            Dim NRPB As Integer = 0
            ' The text is converted to Integer implicitly; entering "0" saves 0, which reloads as
            ' batching off.
            If chkSBS.Checked Then NRPB = MaxBatchSize.Text
            m_Ptr.NoRecPerBatch = NRPB

            If m_Ptr.AppRef = "RTIPRO1" Then
                ' Val gives 0 for empty text. Splitting is dropped when the count is not positive,
                ' and the count is forced to 0 when splitting is off; e.g. ticked with an empty
                ' box saves SplitFiles False and RecordsPerFile 0.
                Dim Nr As Integer = Val(NoRecs.Text)
                Dim Spf As Boolean = chkSPFile.Checked
                If Spf And Nr <= 0 Then Spf = False
                If Not Spf Then Nr = 0
                m_Ptr.SplitFiles = Spf
                m_Ptr.RecordsPerFile = Nr
                m_Ptr.GenBACSRes = chkGBS.Checked
                ' CheckState.Checked has the value 1, matching the "1" test used when loading.
                m_Ptr.SERVSTAT = chkSS.CheckState
                m_Ptr.TESTINLIVE = chkTIL.CheckState
                m_Ptr.DateFormat = DateFormat.Text
            ElseIf m_Ptr.AppRef = "RTIEYU1" Then
                Dim Nr As Integer = Val(NoRecs.Text)
                Dim Spf As Boolean = chkSPFile.Checked
                If Spf And Nr <= 0 Then Spf = False
                If Not Spf Then Nr = 0
                m_Ptr.SplitFiles = Spf
                m_Ptr.RecordsPerFile = Nr
                m_Ptr.SERVSTAT = chkSS.CheckState
                m_Ptr.TESTINLIVE = chkTIL.CheckState
            ElseIf m_Ptr.AppRef.StartsWith("PRBASIC1") Then
                m_Ptr.NoFPSAddress = chkNoFPSAddress.Checked
            End If
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        Close()
    End Sub

    Private Sub chkAdminPassword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAdminPassword.CheckedChanged
        SetAP()
        ' Unticking wipes the typed password so the saved value is empty.
        If chkAdminPassword.Checked = False Then AdminPwd.Text = ""
    End Sub

    Private Sub chkSubmissionPassword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSubmissionPassword.CheckedChanged
        SetSP()
        If chkSubmissionPassword.Checked = False Then SubPwd.Text = ""
    End Sub

    Private Sub SetSP()
        ' Read-only exactly when the checkbox is clear.
        SubPwd.ReadOnly = chkSubmissionPassword.Checked = False
    End Sub

    Private Sub SetAP()
        AdminPwd.ReadOnly = chkAdminPassword.Checked = False
    End Sub

    Private Sub chkSPFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSPFile.CheckedChanged
        setCtrl()
        If chkSPFile.Checked = False Then
            NoRecs.Text = ""
        End If
    End Sub

    Private Sub setCtrl()

        ' The record count is editable only while Split Files is ticked.
        NoRecs.ReadOnly = chkSPFile.Checked = False

    End Sub

    ''' <summary>
    ''' Shared by NoRecs and MaxBatchSize. Control codes 0 to 31, such as backspace, and digits
    ''' pass; any other key is replaced by ChrW(0) and marked handled, so it is not inserted.
    ''' </summary>
    Private Sub NoRecs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NoRecs.KeyPress, MaxBatchSize.KeyPress
        Dim iKeyAscii As Integer
        iKeyAscii = Asc(e.KeyChar)
        'This Ascii test restricts entry to Digits 0 to 9
        Select Case iKeyAscii
            Case 0 To 31 'Handles control chars such as backspace - Do Nothing...
            Case 48 To 57 '0 to 9 Pass these
            Case Else
                e.KeyChar = ChrW(0)
                e.Handled = True
        End Select
    End Sub

    Private Sub AdvancedSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub chkIncBACCrossRef_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncBACCrossRef.CheckedChanged
    End Sub

    ''' <summary>
    ''' Case-insensitive check that the format has exactly two D, two M and four Y letters, each run
    ''' adjacent once. For example, "dd/mm/yyyy" becomes "DD/MM/YYYY" and passes, while
    ''' "D/D/MM/YYYY" has two D's but no "DD" and fails. Separators are not checked, and empty text
    ''' returns False.
    ''' </summary>
    Private Function ValidDateString(ByVal s As String) As Boolean
        Dim ValidString As Boolean = False
        If s <> "" Then
            Dim s1 As String = UCase(s)
            ValidString = True
            'Check string contains only 2 D's, 2 M's and 4 Y's
            If System.Text.RegularExpressions.Regex.Matches(s1, "D").Count <> 2 Then ValidString = False
            If System.Text.RegularExpressions.Regex.Matches(s1, "M").Count <> 2 Then ValidString = False
            If System.Text.RegularExpressions.Regex.Matches(s1, "Y").Count <> 4 Then ValidString = False
            'Check string contains a single DD, MM and YYYY
            If System.Text.RegularExpressions.Regex.Matches(s1, "DD").Count <> 1 Then ValidString = False
            If System.Text.RegularExpressions.Regex.Matches(s1, "MM").Count <> 1 Then ValidString = False
            If System.Text.RegularExpressions.Regex.Matches(s1, "YYYY").Count <> 1 Then ValidString = False
        End If
        Return ValidString
    End Function

    Private Sub NoRecs_TextChanged(sender As Object, e As EventArgs) Handles NoRecs.TextChanged
    End Sub

    Private Sub chkSBS_CheckedChanged(sender As Object, e As EventArgs) Handles chkSBS.CheckedChanged

        SetSBS()

    End Sub

    ''' <summary>
    ''' Unticking also clears the text and removes the box from the tab order.
    ''' </summary>
    Private Sub SetSBS()
        If chkSBS.Checked Then
            MaxBatchSize.ReadOnly = False
            MaxBatchSize.TabStop = True
        Else
            MaxBatchSize.ReadOnly = True
            MaxBatchSize.TabStop = False
            MaxBatchSize.Text = ""
        End If
    End Sub

    Private Sub chkSS_CheckedChanged(sender As Object, e As EventArgs) Handles chkSS.CheckedChanged
        ' Ticking one box clears the other. That handler acts only when its own box becomes
        ' ticked, so the two never loop.
        If chkSS.Checked Then chkTIL.Checked = False
    End Sub

    Private Sub chkTIL_CheckedChanged(sender As Object, e As EventArgs) Handles chkTIL.CheckedChanged
        If chkTIL.Checked Then chkSS.Checked = False
    End Sub
End Class

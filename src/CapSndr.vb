''' <summary>
''' Dialog that collects a sender ID and a password. Before it is shown, ShowControls sets the
''' caption and labels for NEST or gateway credentials and chooses which of the two input groups are
''' visible. OK rejects an empty value only in a visible group. It then copies both text boxes into
''' the read-only properties and sets IsValidP to True before closing. Cancel closes with IsValidP
''' still False, so callers check IsValidP after the dialog closes before using the ID or password.
''' </summary>
Friend Class CapSndr
    Private m_OK As Boolean = False
    Private m_Pwd As String
    Private m_ID As String

    Public ReadOnly Property IsValidP() As Boolean
        Get
            Return m_OK
        End Get
    End Property
    Public ReadOnly Property Password() As String
        Get
            Return m_Pwd
        End Get
    End Property
    Public ReadOnly Property SenderID() As String
        Get
            Return m_ID
        End Get
    End Property

    Public Sub ShowControls(ByVal ReqID As Boolean, ByVal ReqPwd As Boolean, ByVal IsNest As Boolean)
        If IsNest Then
            Me.Text = "   Enter NEST Credentials"
            lblPassword.Text = "NEST Password"
            lblSenderID.Text = "NEST User ID"
        Else
            Me.Text = "   Enter Gateway Credentials"
            lblPassword.Text = "Password"
            lblSenderID.Text = "Sender ID"
        End If
        SID.Visible = ReqID
        SPWD.Visible = ReqPwd
    End Sub

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        If (SID.Visible = True) AndAlso (txtID.Text = "") Then
            MsgBox("Please enter the [" & lblSenderID.Text & "].", MsgBoxStyle.Exclamation, "   Missing Value")
            txtID.Focus()
            Return
        End If
        If (SPWD.Visible = True) AndAlso (txtPWD.Text = "") Then
            MsgBox("Please enter the [" & lblPassword.Text & "].", MsgBoxStyle.Exclamation, "   Missing Value")
            txtPWD.Focus()
            Return
        End If
        m_ID = txtID.Text
        m_Pwd = txtPWD.Text
        m_OK = True
        Me.Close()
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub

    Private Sub txtID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtID.TextChanged

    End Sub
End Class

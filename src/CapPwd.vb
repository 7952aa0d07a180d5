''' <summary>
''' Password prompt form: OK passes the typed text to the caller-supplied CheckPassword delegate and
''' closes only when the delegate accepts it, so IsValidPassword is True after closing only on
''' success; Cancel leaves it False.
''' </summary>
Friend Class CapPwd
    Private m_OK As Boolean = False
    Public CheckPassword As Delegates.CheckPassword

    Public ReadOnly Property IsValidPassword() As Boolean
        Get
            Return m_OK
        End Get
    End Property

    Private Sub OKBtn_Click(sender As Object, e As EventArgs) Handles OKBtn.Click
        If Not Me.CheckPassword(Me.TextBox1.Text) Then
            MsgBox("An Invalid Password has been entered", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "   Invalid Password")
            Me.TextBox1.Focus()
            Return
        End If
        m_OK = True
        Me.Close()
    End Sub

    Private Sub CancelBtn_Click(sender As Object, e As EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub
End Class

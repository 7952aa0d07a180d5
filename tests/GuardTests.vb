''' <summary>
''' Tests the password gates of AdvSettings, AllowAdminAccess and the two submission checks. Each
''' test sets the password to require, then a Driver types into TextBox1 and presses OK or Cancel.
''' Forms records the dialog names in the order they opened. That order shows AllowSubmission asking
''' for the password (CapPwd) before the sender details (CapSndr), while
''' AllowSubmissionWithOutSenderDetails stops after the password.
''' </summary>
Public Class GuardTests
  Private ReadOnly File As String = Driver.NewFile()

  <Fact>
  Public Sub AdminAccessGrantsTheRightPasswordAndCancelDenies()
    Dim A As New GalraNex.AdvSettings("RTIPRO1", File, "", False)
    A.AdminPassword = "adm1"
    Assert.True(New Driver(Driver.Press("OKBtn", "TextBox1", "adm1")).Run(AddressOf A.AllowAdminAccess))
    Assert.False(New Driver(Driver.Press("CancelBtn")).Run(AddressOf A.AllowAdminAccess))
  End Sub

  <Fact>
  Public Sub AdminAccessRefusesAWrongPassword()
    Dim A As New GalraNex.AdvSettings("RTIPRO1", File, "", False)
    A.AdminPassword = "adm1"
    ' A wrong password brings up an "Invalid Password" message box while the dialog stays open;
    ' the second step cancels the dialog, so the call returns False.
    Dim D As New Driver(Driver.Press("OKBtn", "TextBox1", "adm2"), Driver.Press("CancelBtn"))
    Assert.False(D.Run(AddressOf A.AllowAdminAccess))
    Assert.Equal({"Invalid Password"}, D.Messages)
  End Sub

  <Fact>
  Public Sub AdminAccessWithoutPromptDeniesAnEmptyAppRefAndGrantsWithNoPassword()
    ' With an empty AppRef, access is expected to be denied even though a password is set. With a
    ' fresh settings file and no admin password, access is expected to be granted.
    Dim A As New GalraNex.AdvSettings("", File, "", False)
    A.AdminPassword = "adm1"
    Dim D As New Driver()
    Assert.False(D.Run(AddressOf A.AllowAdminAccess))
    Assert.True(D.Run(AddressOf New GalraNex.AdvSettings("RTIPRO1", Driver.NewFile(), "", False).AllowAdminAccess))
    Assert.Empty(D.Forms)
  End Sub

  <Fact>
  Public Sub SubmissionAsksThePasswordThenTheSenderDetails()
    Dim A As New GalraNex.AdvSettings("RTIPRO1", File, "", False)
    A.SubmissionPassword = "sub1"
    A.ReqSenderID = True
    A.ReqSenderPassword = True
    Dim D As New Driver(Driver.Press("OKBtn", "TextBox1", "sub1"), Driver.Press("OKBtn", "txtID", "ID1", "txtPWD", "PW1"))
    Assert.True(D.Run(AddressOf A.AllowSubmission))
    Assert.Equal({"CapPwd", "CapSndr"}, D.Forms)
    Assert.Equal("ID1", A.SenderID)
    Assert.Equal("PW1", A.SenderPassword)
  End Sub

  <Fact>
  Public Sub SubmissionWithoutDetailsAsksOnlyThePasswordAndCancelledDetailsDeny()
    Dim A As New GalraNex.AdvSettings("RTIPRO1", File, "", False)
    A.SubmissionPassword = "sub1"
    A.ReqSenderID = True
    Dim D As New Driver(Driver.Press("OKBtn", "TextBox1", "sub1"))
    Assert.True(D.Run(AddressOf A.AllowSubmissionWithOutSenderDetails))
    Assert.Equal({"CapPwd"}, D.Forms)
    ' Cancelling the sender-details dialog after a correct password makes AllowSubmission return
    ' False.
    D = New Driver(Driver.Press("OKBtn", "TextBox1", "sub1"), Driver.Press("CancelBtn"))
    Assert.False(D.Run(AddressOf A.AllowSubmission))
    Assert.Equal({"CapPwd", "CapSndr"}, D.Forms)
  End Sub
End Class

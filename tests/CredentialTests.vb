''' <summary>
''' Tests the sender-credential prompts of AdvSettings by letting a Driver fill in and press the
''' dialogs they open. Each test first sets ReqSenderID and ReqSenderPassword, because those flags
''' decide which fields the dialog shows and whether it appears at all. After OK, the values typed
''' in are read back from SenderID and SenderPassword or from their NEST counterparts. After Cancel,
''' the ID is expected to be empty.
''' </summary>
Public Class CredentialTests
  Private ReadOnly A As New GalraNex.AdvSettings("RTIPRO1", Driver.NewFile(), "", False)

  <Fact>
  Public Sub PromptForDetailsGivesTheSenderIDAndPassword()
    A.ReqSenderID = True
    A.ReqSenderPassword = True
    Assert.True(New Driver(Driver.Press("OKBtn", "txtID", "ID1", "txtPWD", "PW1")).Run(AddressOf A.PromptForDetails))
    Assert.Equal("ID1", A.SenderID)
    Assert.Equal("PW1", A.SenderPassword)
  End Sub

  <Fact>
  Public Sub PromptForNESTDetailsGivesTheNESTCredentials()
    A.ReqSenderID = True
    A.ReqSenderPassword = True
    Dim Title As String = ""
    Dim Mask As Char
    Dim D As New Driver(Sub(F)
                          Title = F.Text.Trim()
                          ' The password box is expected to mask its text with an asterisk.
                          Mask = CType(F.Controls.Find("txtPWD", True)(0), TextBox).PasswordChar
                          Driver.Press("OKBtn", "txtID", "N1", "txtPWD", "NP1")(F)
                        End Sub)
    Assert.True(D.Run(AddressOf A.PromptForNESTDetails))
    Assert.Equal("Enter NEST Credentials", Title)
    Assert.Equal("*"c, Mask)
    Assert.Equal("N1", A.NESTSenderID)
    Assert.Equal("NP1", A.NESTSenderPassword)
  End Sub

  <Fact>
  Public Sub OnlyTheAskedFieldIsShownAndMustNotBeEmptyAndCancelClears()
    A.ReqSenderID = True
    Dim PasswordShown As Boolean = True
    Dim D As New Driver(Driver.Press("OKBtn", "txtID", ""),
                        Sub(F)
                          PasswordShown = F.Controls.Find("SPWD", True)(0).Visible
                          Driver.Press("OKBtn", "txtID", "ID2")(F)
                        End Sub)
    Assert.True(D.Run(AddressOf A.PromptForDetails))
    ' The first press with an empty ID brings up one "Missing Value" message box, which Driver
    ' closes; the dialog stays open, so the second step can enter ID2.
    Assert.Equal({"Missing Value"}, D.Messages)
    Assert.False(PasswordShown)
    Assert.Equal("ID2", A.SenderID)
    ' Cancel makes PromptForDetails return False, and SenderID is then expected to be empty.
    Assert.False(New Driver(Driver.Press("CancelBtn")).Run(AddressOf A.PromptForDetails))
    Assert.Equal("", A.SenderID)
  End Sub

  <Fact>
  Public Sub WithNothingAskedNoDialogShowsAndIsTestGivesTheTestGatewayValues()
    ' This Driver has no steps, so it would dispose any dialog that opened instead of filling it
    ' in.
    Dim D As New Driver()
    Assert.True(D.Run(AddressOf A.PromptForDetails))
    Assert.Equal("", A.SenderID)
    ' This instance uses the same settings file with IsTest True and is expected to supply the
    ' fixed test sender values.
    Dim T As New GalraNex.AdvSettings("RTIPRO1", A.UserSettingsFile, "", True)
    Assert.True(D.Run(AddressOf T.PromptForDetails))
    Assert.Empty(D.Forms)
    Assert.Equal("TEST_SENDER_ID", T.SenderID)
    Assert.Equal("TEST_SENDER_PASSWORD", T.SenderPassword)
  End Sub
End Class

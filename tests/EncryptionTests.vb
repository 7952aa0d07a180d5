''' <summary>
''' Tests StringEnc, StringDec and the payrolls-file conversion of AdvSettings. StringEnc must
''' change a non-empty value, StringDec must restore it, and an empty string must stay empty.
''' EncrpytPayrollsFile is expected to replace each plain SenderID and SenderPassword element with
''' an encrypted Enc-prefixed one. A second run must leave the converted file unchanged. A missing
''' file must succeed, and an unreadable one must be reported in an "Updating Payrolls File" message
''' box.
''' </summary>
Public Class EncryptionTests
  Private ReadOnly File As String = Driver.NewFile()

  <Fact>
  Public Sub StringEncRoundTripsAndHidesTheValue()
    Dim A As New GalraNex.AdvSettings("RTIPRO1", "", "", False)
    Dim E As String = A.StringEnc("Sender 42")
    Assert.NotEqual("Sender 42", E)
    Assert.Equal("Sender 42", A.StringDec(E))
    Assert.Equal("", A.StringEnc(""))
  End Sub

  <Fact>
  Public Sub PayrollsFileSenderDetailsAreEncryptedOnce()
    IO.File.WriteAllText(File, "<Payrolls><Payroll><SenderID>ID1</SenderID><SenderPassword>PW1</SenderPassword></Payroll>" &
                         "<Payroll><SenderID>ID2</SenderID></Payroll></Payrolls>")
    Dim A As New GalraNex.AdvSettings("RTIPRO1", "", File, False)
    Assert.True(A.EncrpytPayrollsFile())
    Dim Once As String = IO.File.ReadAllText(File)
    Dim D As New Xml.XmlDocument
    D.LoadXml(Once)
    Assert.Equal({"ID1", "ID2"}, From N As Xml.XmlNode In D.SelectNodes("Payrolls/Payroll/EncSenderID") Select A.StringDec(N.InnerText))
    Assert.Equal("PW1", A.StringDec(D.SelectSingleNode("Payrolls/Payroll/EncSenderPassword").InnerText))
    Assert.Null(D.SelectSingleNode("//SenderID|//SenderPassword"))
    Assert.True(A.EncrpytPayrollsFile())
    Assert.Equal(Once, IO.File.ReadAllText(File))
  End Sub

  <Fact>
  Public Sub AMissingPayrollsFileSucceedsAndABadOneIsReported()
    Dim A As New GalraNex.AdvSettings("RTIPRO1", "", File, False)
    Assert.True(A.EncrpytPayrollsFile())
    IO.File.WriteAllText(File, "not xml")
    Dim D As New Driver()
    Assert.False(D.Run(AddressOf A.EncrpytPayrollsFile))
    Assert.Equal({"Updating Payrolls File"}, D.Messages)
  End Sub
End Class

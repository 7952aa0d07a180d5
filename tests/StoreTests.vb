''' <summary>
''' Tests how AdvSettings keeps its values in the settings file: each setter writes at once, and a
''' separate instance over the same file reads the values back. The file is expected to start with
''' an HSDRTI root and to hold the passwords without their plain text. Stored text is converted on
''' read and written values are bounded. A file with another root reads as defaults and is replaced
''' on the first write. Malformed XML throws instead of being overwritten.
''' </summary>
Public Class StoreTests
  Private ReadOnly File As String = Driver.NewFile()

  <Fact>
  Public Sub SettingsWrittenAreReadBackFromTheFile()
    Dim A As New GalraNex.AdvSettings("PRBASIC1", File, "", False)
    A.SERVSTAT = "1"
    A.TESTINLIVE = "1"
    A.ShowBACSXRefBtn = True
    A.GenBACSRes = True
    A.ReqSenderID = True
    A.ReqSenderPassword = True
    A.AdminPassword = "adm1"
    A.SubmissionPassword = "sub1"
    A.SplitFiles = True
    A.RecordsPerFile = 25
    A.UsePAYERefFromSS = True
    A.IgnoreFormat = True
    A.DateFormat = "dd.mm.yyyy"
    A.NoRecPerBatch = 40
    A.NoFPSAddress = True
    Dim B As New GalraNex.AdvSettings("PRBASIC1", File, "", False)
    ' DateFormat comes back upper-cased, and setting a password is expected to turn on
    ' RequireAdminPassword or RequireSubmissionPassword.
    Assert.Equal({"1", "1", "adm1", "sub1", "DD.MM.YYYY"}, {B.SERVSTAT, B.TESTINLIVE, B.AdminPassword, B.SubmissionPassword, B.DateFormat})
    Assert.Equal({True, True, True, True, True, True, True, True, True, True},
                 {B.ShowBACSXRefBtn, B.GenBACSRes, B.ReqSenderID, B.ReqSenderPassword, B.RequireAdminPassword, B.RequireSubmissionPassword,
                  B.SplitFiles, B.UsePAYERefFromSS, B.IgnoreFormat, B.NoFPSAddress})
    Assert.Equal({25, 40}, {B.RecordsPerFile, B.NoRecPerBatch})
    Dim Text As String = IO.File.ReadAllText(File)
    Assert.StartsWith("<HSDRTI>", Text)
    Assert.DoesNotContain("adm1", Text)
    Assert.DoesNotContain("sub1", Text)
  End Sub

  <Fact>
  Public Sub GettersAndSettersConvertStoredValues()
    ' Worked values: "yes" reads as True but " 1" as False, ServerStatus 2 reads as "1", 12.6
    ' rounds to 13, and "12abc" reads as 12.
    IO.File.WriteAllText(File, "<HSDRTI><AdvancedSettings><ReqID>yes</ReqID><ReqPwd> 1</ReqPwd></AdvancedSettings>" &
                         "<TestSettings><ServerStatus>2</ServerStatus></TestSettings><NoRecsPerBatch>12.6</NoRecsPerBatch>" &
                         "<DateFormat>dd-mm-yyyy</DateFormat><SplitFiles><RecordsPerFile>12abc</RecordsPerFile></SplitFiles></HSDRTI>")
    Dim A As New GalraNex.AdvSettings("RTIPRO1", File, "", False)
    Assert.True(A.ReqSenderID)
    Assert.False(A.ReqSenderPassword)
    Assert.Equal("1", A.SERVSTAT)
    Assert.Equal(13, A.NoRecPerBatch)
    Assert.Equal("DD-MM-YYYY", A.DateFormat)
    Assert.Equal(12, A.RecordsPerFile)
    ' Writing "0" or a negative count is expected to read back as "" or 0. For RTIPRO1,
    ' ShowBACSXRefBtn stays False and nothing is written for it.
    A.SERVSTAT = "0"
    A.NoRecPerBatch = -5
    A.RecordsPerFile = -3
    A.ShowBACSXRefBtn = True
    Assert.Equal("", A.SERVSTAT)
    Assert.Equal(0, A.NoRecPerBatch)
    Assert.Equal(0, A.RecordsPerFile)
    Assert.False(A.ShowBACSXRefBtn)
    Assert.DoesNotContain("ShowBACSXRefBtn", IO.File.ReadAllText(File))
  End Sub

  <Fact>
  Public Sub AForeignFileGivesDefaultsAndAWriteReplacesIt()
    ' A root other than HSDRTI gives the defaults 100 and YYYY-MM-DD; the first write then
    ' replaces the whole file with an HSDRTI document holding only that value.
    IO.File.WriteAllText(File, "<Other><NoRecsPerBatch>5</NoRecsPerBatch></Other>")
    Dim A As New GalraNex.AdvSettings("RTIPRO1", File, "", False)
    Assert.Equal(100, A.NoRecPerBatch)
    Assert.Equal("YYYY-MM-DD", A.DateFormat)
    A.IgnoreFormat = True
    Assert.Equal("<HSDRTI><IgnoreFormat>1</IgnoreFormat></HSDRTI>", IO.File.ReadAllText(File).Replace(" ", "").Replace(vbLf, "").Replace(vbCr, ""))
  End Sub

  <Fact>
  Public Sub AFileThatCannotBeReadIsNotTakenAsEmptyNorReplaced()
    ' The XML is cut off, so both reading and writing must throw XmlException and leave the file
    ' unchanged.
    Dim Content As String = "<HSDRTI><AdvancedSettings><ReqID>1</ReqID>"
    IO.File.WriteAllText(File, Content)
    Dim A As New GalraNex.AdvSettings("RTIPRO1", File, "", False)
    Assert.Throws(Of Xml.XmlException)(Function() A.ReqSenderID)
    Assert.Throws(Of Xml.XmlException)(Sub() A.IgnoreFormat = True)
    Assert.Equal(Content, IO.File.ReadAllText(File))
  End Sub
End Class

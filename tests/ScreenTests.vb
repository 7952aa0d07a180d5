''' <summary>
''' Drives the AdvancedSettings screen through Show, which builds a new AdvSettings over the test's
''' settings file and runs DisplaySettingsScreen. Values are set with Driver.Press on named
''' controls, and CloseBtn saves them; a separate instance over the same file then reads what was
''' stored. Other tests check which option groups each AppRef edition shows. They also check that a
''' bad value keeps the screen open with one message box and writes no file, and that options hidden
''' for an edition keep their stored value.
''' </summary>
Public Class ScreenTests
  Private ReadOnly File As String = Driver.NewFile()

  Private Function Show(ByVal AppRef As String, ByVal ParamArray Steps() As Action(Of Form)) As Driver
    Dim D As New Driver(Steps)
    D.Run(AddressOf New GalraNex.AdvSettings(AppRef, File, "", False).DisplaySettingsScreen)
    Return D
  End Function

  <Fact>
  Public Sub ShowsTheStoredValuesAndSavesTheEnteredOnesOnClose()
    Dim A As New GalraNex.AdvSettings("RTIPRO1", File, "", False)
    A.SubmissionPassword = "sub1"
    Dim Loaded As String = ""
    Show("RTIPRO1", Sub(F) Loaded = F.Controls.Find("SubPwd", True)(0).Text & " " & F.Controls.Find("MaxBatchSize", True)(0).Text,
         Driver.Press("CloseBtn", "chkAdminPassword", True, "AdminPwd", "adm1", "chkEnterSndrID", True, "DateFormat", "DD/MM/YYYY",
                      "chkSPFile", True, "NoRecs", "50", "chkSS", True, "MaxBatchSize", "20"))
    ' The screen shows the stored submission password, and 100 for MaxBatchSize, which is the
    ' batch size read when none is stored.
    Assert.Equal("sub1 100", Loaded)
    Assert.Equal("adm1", A.AdminPassword)
    Assert.Equal("sub1", A.SubmissionPassword)
    Assert.True(A.ReqSenderID)
    Assert.Equal("DD/MM/YYYY", A.DateFormat)
    Assert.True(A.SplitFiles)
    Assert.Equal(50, A.RecordsPerFile)
    ' Checking chkSS is expected to store SERVSTAT as "1".
    Assert.Equal("1", A.SERVSTAT)
    Assert.Equal(20, A.NoRecPerBatch)
  End Sub

  <Theory>
  <InlineData("RTIPRO1", "gbExcel chkGBS chkUPR gbCSV gbBSS gbSplit gbTest")>
  <InlineData("RTIEYU1", "gbExcel gbSplit gbTest")>
  <InlineData("RTILITE1", "gbExcel chkUPR gbBSS")>
  <InlineData("PRBASIC1", "chkIncBACCrossRef chkNoFPSAddress")>
  <InlineData("OTHER1", "chkNoFPSAddress")>
  Public Sub ShowsTheGroupsOfEachEdition(ByVal AppRef As String, ByVal Groups As String)
    Dim Shown As String = ""
    Show(AppRef, Sub(F)
                   Shown = String.Join(" ", From N In {"gbExcel", "chkGBS", "chkUPR", "gbCSV", "gbBSS", "gbSplit", "gbTest", "chkIncBACCrossRef", "chkNoFPSAddress"}
                                            Where F.Controls.Find(N, True)(0).Visible)
                   Driver.Press("CloseBtn")(F)
                 End Sub)
    Assert.Equal(Groups, Shown)
  End Sub

  <Theory>
  <InlineData("Invalid Password", "chkAdminPassword", True, "AdminPwd", "ab")>
  <InlineData("Invalid Option", "chkUPR", True, "chkSPFile", True, "NoRecs", "5")>
  <InlineData("Invalid Option", "DateFormat", "DD/MM/YY")>
  <InlineData("Invalid Value", "MaxBatchSize", "")>
  Public Sub RefusesToCloseOnABadValueAndSavesNothing(ByVal Caption As String, ByVal ParamArray Values() As Object)
    Dim Saved As Boolean = True
    ' The first step presses CloseBtn with the bad values, and the screen stays open after the
    ' message box. The second step then checks that no file was written and closes with values
    ' that pass.
    Dim D As Driver = Show("RTIPRO1", Driver.Press("CloseBtn", Values),
                           Sub(F)
                             Saved = IO.File.Exists(File)
                             Driver.Press("CloseBtn", "chkAdminPassword", False, "chkUPR", False, "DateFormat", "YYYY-MM-DD", "MaxBatchSize", "1")(F)
                           End Sub)
    Assert.Equal({Caption}, D.Messages)
    Assert.Equal({"AdvancedSettings", "AdvancedSettings"}, D.Forms)
    Assert.False(Saved)
  End Sub

  <Fact>
  Public Sub KeepsHiddenOptionsAndSavesNoSplitWithoutAPositiveCount()
    Dim A As New GalraNex.AdvSettings("RTIEYU1", File, "", False)
    A.UsePAYERefFromSS = True
    ' chkUPR is hidden for RTIEYU1, so unchecking it here must not clear UsePAYERefFromSS.
    Show("RTIEYU1", Driver.Press("CloseBtn", "chkUPR", False))
    Assert.True(A.UsePAYERefFromSS)
    A.UsePAYERefFromSS = False
    A.SplitFiles = True
    A.RecordsPerFile = 5
    ' A record count of 0 is expected to save SplitFiles as False and RecordsPerFile as 0,
    ' although split files were on before.
    Show("RTIPRO1", Driver.Press("CloseBtn", "NoRecs", "0"))
    Assert.False(A.SplitFiles)
    Assert.Equal(0, A.RecordsPerFile)
  End Sub
End Class

''' <summary>
''' Runs the end-of-year process from the settings screen and checks its effect on a payrolls file.
''' The file holds three employees: a leaver paid only two years ago, an ongoing employee, and a
''' leaver also paid today. The live file is expected to keep the last two with their four payments.
''' An archive ending in " payrolls.xml" is expected to keep all three.
''' </summary>
Public Class EndOfYearTests
  <Fact>
  Public Sub TheScreensEndOfYearProcessArchivesTheFileAndRemovesOnlyLeavers()
    Dim Folder As String = Driver.NewFile()
    IO.Directory.CreateDirectory(Folder)
    Dim File As String = IO.Path.Combine(Folder, "payrolls.xml")
    Dim Old As String = Format(Now.AddYears(-2), "yyyy-MM-dd")
    Dim Paid As String = "<Payment><PmtDate>" & Old & "</PmtDate></Payment>"
    Dim PaidNow As String = Paid & "<Payment><PmtDate>" & Format(Now, "yyyy-MM-dd") & "</PmtDate></Payment>"
    Dim Employee As String = "<Employee><EmployeeDetails><Employment><LeavingDate>{0}</LeavingDate></Employment></EmployeeDetails><Employment>{1}</Employment></Employee>"
    ' A leaver paid last year goes; an ongoing employee and a leaver paid this year stay.
    IO.File.WriteAllText(File, "<Payrolls><Payroll><Employees>" & String.Format(Employee, Old, Paid) & String.Format(Employee, "", PaidNow) &
                         String.Format(Employee, Old, PaidNow) & "</Employees></Payroll></Payrolls>")
    Dim Done As Boolean
    Call New Driver(Sub(F)
                      ' CObj makes the call late-bound, so ProcEOY is found on the screen's form
                      ' at run time, and its Boolean result records whether the process succeeded.
                      Done = CObj(F).ProcEOY.Invoke()
                      F.Close()
                    End Sub).Run(AddressOf New GalraNex.AdvSettings("RTIPRO1", Driver.NewFile(), File, False).DisplaySettingsScreen)
    Assert.True(Done)
    Dim Live As New Xml.XmlDocument
    Live.Load(File)
    Assert.Equal(2, Live.SelectNodes("//Employee").Count)
    Assert.Equal(4, Live.SelectNodes("//Employee/Employment/Payment").Count)
    Dim Archive As New Xml.XmlDocument
    Archive.Load(IO.Directory.GetFiles(Folder, "* payrolls.xml")(0))
    Assert.Equal(3, Archive.SelectNodes("//Employee").Count)
  End Sub
End Class

''' <summary>
''' The host's part: creates AdvSettings from the command line and runs one job.
''' Usage: Example AppRef SettingsFile PayrollsFile IsTest Job [Text]
''' </summary>
Module Program
  ''' <summary>
  ''' STAThread gives Main the single-threaded apartment that Windows Forms dialogs need, and
  ''' several jobs, such as settings, admin, submit and details, can open dialogs.
  ''' </summary>
  <STAThread()>
  Sub Main(ByVal Args() As String)
    ' Five arguments are needed: app reference, settings file, payrolls file, the IsTest flag and
    ' the job name; enc and dec also use a sixth argument.
    If Args.Length < 5 Then
      Console.WriteLine("Usage: Example AppRef SettingsFile PayrollsFile IsTest settings|admin|submit|submit-only|details|nest|enc TEXT|dec TEXT|encrypt-file|show")
      Return
    End If
    ' Args(3) goes through CBool, so it must be text such as True, False or a number.
    Dim A As New GalraNex.AdvSettings(Args(0), Args(1), Args(2), CBool(Args(3)))
    Select Case Args(4)
      Case "settings"
        A.DisplaySettingsScreen()
      Case "admin"
        Console.WriteLine("AllowAdminAccess: " & A.AllowAdminAccess())
      Case "submit"
        Console.WriteLine("AllowSubmission: " & A.AllowSubmission())
        Console.WriteLine("SenderID: " & A.SenderID & ", SenderPassword: " & A.SenderPassword)
      Case "submit-only"
        Console.WriteLine("AllowSubmissionWithOutSenderDetails: " & A.AllowSubmissionWithOutSenderDetails())
      Case "details"
        Console.WriteLine("PromptForDetails: " & A.PromptForDetails())
        Console.WriteLine("SenderID: " & A.SenderID & ", SenderPassword: " & A.SenderPassword)
      Case "nest"
        Console.WriteLine("PromptForNESTDetails: " & A.PromptForNESTDetails())
        Console.WriteLine("NESTSenderID: " & A.NESTSenderID & ", NESTSenderPassword: " & A.NESTSenderPassword)
      Case "enc"
        ' The text to encode is the sixth argument.
        Console.WriteLine(A.StringEnc(Args(5)))
      Case "dec"
        Console.WriteLine(A.StringDec(Args(5)))
      Case "encrypt-file"
        Console.WriteLine("EncrpytPayrollsFile: " & A.EncrpytPayrollsFile())
      Case "show"
        ' Reflection reads every public property of AdvSettings, so each getter runs in turn and
        ' its value is printed.
        For Each P As Reflection.PropertyInfo In GetType(GalraNex.AdvSettings).GetProperties()
          Console.WriteLine(P.Name & ": " & P.GetValue(A))
        Next
      Case Else
        Console.WriteLine("Unknown job: " & Args(4))
    End Select
  End Sub
End Module

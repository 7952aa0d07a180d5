Imports System.Xml
Imports System.IO
Imports Microsoft.Win32

Partial Public Class AdvSettings

  Protected m_AppRef As String
  Protected m_UserSettingsFile As String
  Protected m_PayrollsFile As String
  Protected m_IsTest As Boolean

  ''' <summary>
  ''' Filled only by the prompt methods and held in memory. Callers read them through the properties
  ''' below.
  ''' </summary>
  Protected m_SenderID As String
  Protected m_SenderPassword As String
  Protected m_NestSenderID As String
  Protected m_NestSenderPassword As String

  Public Property AppRef() As String
    Get
      Return m_AppRef
    End Get
    Set(ByVal value As String)
      m_AppRef = value
    End Set
  End Property


  Public Property UserSettingsFile() As String
    Get
      Return m_UserSettingsFile
    End Get
    Set(ByVal value As String)
      m_UserSettingsFile = value
    End Set
  End Property

  Public Property PayrollsFile() As String
    Get
      Return m_PayrollsFile
    End Get
    Set(ByVal value As String)
      m_PayrollsFile = value
    End Set
  End Property

  Public Property IsTest() As Boolean
    Get
      Return m_IsTest
    End Get
    Set(ByVal value As Boolean)
      m_IsTest = value
    End Set
  End Property

  ' SPR 368
  '' Set true to set up server to return info from specified test file
  Public Property SERVSTAT() As String
    Get
      Dim S As String = TestSetting("ServerStatus")
      ' Any stored value other than "" or "0" reads as "1", so "2" becomes "1". Off is always
      ' returned as "".
      If S = "" Or S = "0" Then S = "" Else S = "1"
      SERVSTAT = S
    End Get
    Set(ByVal value As String)
      Dim S As String
      ' Off is stored as "", not "0". Any other input is stored as "1".
      S = IIf(value = "" Or value = "0", "", "1")
      TestSetting("ServerStatus") = S
    End Set
  End Property

  ''' <summary>
  ''' Unlike SERVSTAT, the value is stored exactly as given.
  ''' </summary>
  Public Property TESTINLIVE() As String '-2013/08/09
    Get
      Dim s As String = TestSetting("TestInLive")
      TESTINLIVE = s
    End Get
    Set(ByVal value As String)
      TestSetting("TestInLive") = value
    End Set
  End Property


  ''' <summary>
  ''' Returns "" when ReqSenderID is off, even if an ID was entered.
  ''' </summary>
  Public ReadOnly Property SenderID() As String
    '' Sender details
    Get
      ' Test mode always returns fixed credentials, whatever the Req flags say. The NEST
      ' properties have no such override.
      If m_IsTest Then ' test gateway
        Return "TEST_SENDER_ID"
      ElseIf ReqSenderID Then
        Return m_SenderID
      Else
        Return ""
      End If
    End Get
  End Property

  Public ReadOnly Property SenderPassword() As String
    Get
      If m_IsTest Then ' test gateway
        Return "TEST_SENDER_PASSWORD"
      ElseIf ReqSenderPassword Then
        Return m_SenderPassword
      Else
        Return ""
      End If
    End Get
  End Property

  ''' <summary>
  ''' The NEST credentials share the ReqSenderID and ReqSenderPassword flags with the HMRC ones.
  ''' </summary>
  Public ReadOnly Property NESTSenderID() As String
    '' Sender details for NEST
    Get
      If ReqSenderID Then
        Return m_NestSenderID
      Else
        Return ""
      End If
    End Get
  End Property

  Public ReadOnly Property NESTSenderPassword() As String
    Get
      If ReqSenderPassword Then
        Return m_NestSenderPassword
      Else
        Return ""
      End If
    End Get
  End Property

  Public Property ShowBACSXRefBtn() As Boolean
    '' BACS namespace to identify advanced setting
    '' BACS Cross Reference button may be used
    Get
      ' When BACS is False the getter returns False and the setter discards the value.
      If BACS Then Return BooleanSetting("ShowBACSXRefBtn") Else Return False
    End Get
    Set(ByVal value As Boolean)
      If BACS Then
        BooleanSetting("ShowBACSXRefBtn") = value
      End If
    End Set
  End Property

  Public Property GenBACSRes() As Boolean
    Get
      ' Kept under TestSettings as GenBacsString.
      Return BooleanTestSetting("GenBacsString")
    End Get
    Set(ByVal value As Boolean)
      BooleanTestSetting("GenBacsString") = value
    End Set
  End Property


  Public Property ReqSenderID() As Boolean
    Get
      Return BooleanSetting("ReqID")
    End Get
    Set(ByVal value As Boolean)
      BooleanSetting("ReqID") = value
    End Set
  End Property

  Public Property ReqSenderPassword() As Boolean
    Get
      Return BooleanSetting("ReqPwd")
    End Get
    Set(ByVal value As Boolean)
      BooleanSetting("ReqPwd") = value
    End Set
  End Property

  Public Property AdminPassword() As String
    Get
      Return EncryptedSetting("AdminPassword", "ADM")
    End Get
    Set(ByVal value As String)
      EncryptedSetting("AdminPassword", "ADM") = value
    End Set
  End Property

  Public Property SubmissionPassword() As String
    Get
      Return EncryptedSetting("SubmissionPassword", "SUB")
    End Get
    Set(ByVal value As String)
      EncryptedSetting("SubmissionPassword", "SUB") = value
    End Set
  End Property

  Public ReadOnly Property RequireAdminPassword() As Boolean
    '' No password means none is asked
    Get
      Return AdminPassword <> ""
    End Get
  End Property

  Public ReadOnly Property RequireSubmissionPassword() As Boolean
    Get
      Return SubmissionPassword <> ""
    End Get
  End Property

  ''' <summary>
  ''' Reads the value named AppRef followed by K under the HKLM key. A missing key or any other
  ''' failure gives "", and a failed write is silently dropped.
  ''' </summary>
  Protected Default Property RegEntry(ByVal K As String) As String
    '' Gets/sets any entry to a setting for this application
    Get
      Dim RegKey As RegistryKey = Nothing
      Try
        RegKey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\SettingVELROLIX", RegistryKeyPermissionCheck.ReadSubTree)
        RegEntry = RegKey.GetValue(m_AppRef & K, "")
        RegKey.Close()
      Catch ex As Exception
        If RegKey IsNot Nothing Then RegKey.Close()
        RegEntry = ""
      End Try
    End Get
    Set(ByVal Value As String)
      Dim RegKey As RegistryKey = Nothing
      Try
        RegKey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\SettingVELROLIX", RegistryKeyPermissionCheck.ReadWriteSubTree)
        RegKey.SetValue(m_AppRef & K, Value)
        RegKey.Close()
      Catch ex As Exception
        If RegKey IsNot Nothing Then RegKey.Close()
      End Try
    End Set
  End Property
  Protected Property BooleanSetting(ByVal N As String) As Boolean
    '' No setting represents false
    Get
      Return StoB(Setting(N))
    End Get
    Set(ByVal value As Boolean)
      Dim S As String = "0"
      If value Then S = "1"
      Setting(N) = S
    End Set
  End Property
  Protected Property EncryptedSetting(ByVal N As String, ByVal Typ As String) As String
    '' Kept encrypted with the key of Typ; an empty value stays empty
    Get
      Dim E As New Encryptor
      Dim S As String = Setting(N)
      Return If(S <> "", E.DecryptString(S, GetEncPwd(Typ)), "")
    End Get
    Set(ByVal value As String)
      Dim E As New Encryptor
      Setting(N) = If(value <> "", E.EncryptString(value, GetEncPwd(Typ)), "")
    End Set
  End Property
  Protected Property BooleanTestSetting(ByVal N As String) As Boolean
    '' No setting represents false
    Get
      Return StoB(TestSetting(N))
    End Get
    Set(ByVal value As Boolean)
      Dim S As String = "0"
      If value Then S = "1"
      TestSetting(N) = S
    End Set
  End Property

  ''' <summary>
  ''' The parameterless Boolean SplitFiles and the indexed String SplitFiles are separate overloads.
  ''' </summary>
  Public Property SplitFiles() As Boolean
    '' CanSplit entry represents true
    Get
      Return StoB(SplitFiles("CanSplit"))
    End Get
    Set(ByVal value As Boolean)
      SplitFiles("CanSplit") = IIf(value, "1", "0")
    End Set
  End Property

  Public Property RecordsPerFile() As Integer
    Get
      ' Val of "" is 0, and Val of "12abc" is 12.
      Return Val(SplitFiles("RecordsPerFile"))
    End Get
    Set(ByVal Value As Integer)
      ' Negative counts are stored as 0.
      SplitFiles("RecordsPerFile") = IIf(Value < 0, 0, Value)
    End Set
  End Property

  Public Property UsePAYERefFromSS() As Boolean
    Get
      Return StoB(SplitFiles("UsePAYERefFromSS"))
    End Get
    Set(ByVal value As Boolean)
      SplitFiles("UsePAYERefFromSS") = IIf(value, "1", "0")
    End Set
  End Property

  Public Property IgnoreFormat() As Boolean
    '' Application may have suitable date format from Payroll
    '' Some Payroll date formats are not desired in the HMRC file
    Get
      Return StoB(RootSetting("IgnoreFormat"))
    End Get
    Set(ByVal value As Boolean)
      RootSetting("IgnoreFormat") = IIf(value, "1", "0")
    End Set
  End Property

  Public Property DateFormat() As String
    '' Application may have suitable date format from Payroll
    '' Some Payroll date formats are not desired in the HMRC file
    Get
      Dim S As String = RootSetting("DateFormat")
      ' The result is always upper case, and the default is "YYYY-MM-DD".
      If S <> "" Then Return UCase(S)
      Return UCase("yyyy-mm-dd")
    End Get
    Set(ByVal value As String)
      RootSetting("DateFormat") = UCase(value)
    End Set
  End Property

  Public Property NoRecPerBatch() As Integer
    '' Application may be structured that we have an agreed limit on
    '' the number of recs per batch
    Get
      ' A missing or non-numeric value gives 100 and a negative one gives 0. "12.6" passes
      ' IsNumeric and CInt rounds it to 13. The setter stores Value unchanged, negatives included.
      Dim S As String = RootSetting("NoRecsPerBatch")
      Dim I As Integer
      If S <> "" AndAlso IsNumeric(S) Then
        I = CInt(S)
        If I < 0 Then I = 0
        Return I
      End If
      Return 100
    End Get
    Set(ByVal Value As Integer)
      RootSetting("NoRecsPerBatch") = CStr(Value)
    End Set
  End Property

  Public Property NoFPSAddress() As Boolean
    '' Company address not to be included in FPS
    '' An agreement with HMRC
    Get
      Return StoB(RootSetting("NoFPSAddress"))
    End Get
    Set(ByVal value As Boolean)
      RootSetting("NoFPSAddress") = IIf(value, "1", "0")
    End Set
  End Property

  '' XML doc elements
  Protected Property SplitFiles(ByVal N As String) As String
    '' SplitFiles/<N> 
    '' CanSplit=1, RecordsPerFile=
    Get
      Dim X As XmlNode = SettingsDoc.SelectSingleNode("HSDRTI/SplitFiles/" & N)
      If X Is Nothing Then Return ""
      Return X.InnerText
    End Get
    Set(ByVal Value As String)
      Dim D As XmlDocument = SettingsDoc()
      Dim H As XmlNode = D.SelectSingleNode("HSDRTI")
      ' If the root element is not HSDRTI, the whole document is cleared and rebuilt. SettingsDoc
      ' returns an empty document only for a missing or empty file, so writing a setting then
      ' creates the file with just that one entry.
      If H Is Nothing Then
        If D.DocumentElement IsNot Nothing Then D.RemoveAll()
        H = D.CreateElement("HSDRTI")
        D.AppendChild(H)
      End If
      Dim X As XmlNode = H.SelectSingleNode("SplitFiles")
      If X Is Nothing Then
        X = D.CreateElement("SplitFiles")
        H.AppendChild(X)
      End If
      ' N is used both as an XPath step and as an element name, so it must be a plain XML name
      ' with no path characters.
      Dim T As XmlNode = X.SelectSingleNode(N)
      If T Is Nothing Then
        T = D.CreateElement(N)
        X.AppendChild(T)
      End If
      T.InnerText = Value
      ' Every write reloads and saves the whole file. Changes made by another writer between that
      ' load and save are overwritten.
      SaveSettingsDoc(D)
    End Set
  End Property
  '' XML doc elements
  Protected Property SubSetting(ByVal N As String) As String
    Get
      Dim X As XmlNode = SettingsDoc.SelectSingleNode("HSDRTI/TestSettings/" & N)
      If X Is Nothing Then Return ""
      Return X.InnerText
    End Get
    Set(ByVal Value As String)
      Dim D As XmlDocument = SettingsDoc()
      Dim H As XmlNode = D.SelectSingleNode("HSDRTI")
      If H Is Nothing Then
        If D.DocumentElement IsNot Nothing Then D.RemoveAll()
        H = D.CreateElement("HSDRTI")
        D.AppendChild(H)
      End If
      Dim X As XmlNode = H.SelectSingleNode("TestSettings")
      If X Is Nothing Then
        X = D.CreateElement("TestSettings")
        H.AppendChild(X)
      End If
      Dim T As XmlNode = X.SelectSingleNode(N)
      If T Is Nothing Then
        T = D.CreateElement(N)
        X.AppendChild(T)
      End If
      T.InnerText = Value
      SaveSettingsDoc(D)
    End Set
  End Property
  '' XML doc elements
  Protected Property TestSetting(ByVal N As String) As String
    Get
      Dim X As XmlNode = SettingsDoc.SelectSingleNode("HSDRTI/TestSettings/" & N)
      If X Is Nothing Then Return ""
      Return X.InnerText
    End Get
    Set(ByVal Value As String)
      Dim D As XmlDocument = SettingsDoc()
      Dim H As XmlNode = D.SelectSingleNode("HSDRTI")
      If H Is Nothing Then
        If D.DocumentElement IsNot Nothing Then D.RemoveAll()
        H = D.CreateElement("HSDRTI")
        D.AppendChild(H)
      End If
      Dim X As XmlNode = H.SelectSingleNode("TestSettings")
      If X Is Nothing Then
        X = D.CreateElement("TestSettings")
        H.AppendChild(X)
      End If
      Dim T As XmlNode = X.SelectSingleNode(N)
      If T Is Nothing Then
        T = D.CreateElement(N)
        X.AppendChild(T)
      End If
      T.InnerText = Value
      SaveSettingsDoc(D)
    End Set
  End Property

  Protected Property Setting(ByVal N As String) As String
    Get
      Dim X As XmlNode = SettingsDoc.SelectSingleNode("HSDRTI/AdvancedSettings/" & N)
      If X Is Nothing Then Return ""
      Return X.InnerText
    End Get
    Set(ByVal Value As String)
      Dim D As XmlDocument = SettingsDoc()
      Dim H As XmlNode = D.SelectSingleNode("HSDRTI")
      If H Is Nothing Then
        If D.DocumentElement IsNot Nothing Then D.RemoveAll()
        H = D.CreateElement("HSDRTI")
        D.AppendChild(H)
      End If
      Dim X As XmlNode = H.SelectSingleNode("AdvancedSettings")
      If X Is Nothing Then
        X = D.CreateElement("AdvancedSettings")
        H.AppendChild(X)
      End If
      Dim T As XmlNode = X.SelectSingleNode(N)
      If T Is Nothing Then
        T = D.CreateElement(N)
        X.AppendChild(T)
      End If
      T.InnerText = Value
      SaveSettingsDoc(D)
    End Set
  End Property

  Protected Property RootSetting(ByVal N As String) As String
    Get
      Dim X As XmlNode = SettingsDoc.SelectSingleNode("HSDRTI/" & N)
      If X Is Nothing Then Return ""
      Return X.InnerText
    End Get
    Set(ByVal Value As String)
      Dim D As XmlDocument = SettingsDoc()
      Dim H As XmlNode = D.SelectSingleNode("HSDRTI")
      If H Is Nothing Then
        If D.DocumentElement IsNot Nothing Then D.RemoveAll()
        H = D.CreateElement("HSDRTI")
        D.AppendChild(H)
      End If
      Dim T As XmlNode = H.SelectSingleNode(N)
      If T Is Nothing Then
        T = D.CreateElement(N)
        H.AppendChild(T)
      End If
      T.InnerText = Value
      SaveSettingsDoc(D)
    End Set
  End Property

  ''' <summary>
  ''' Every AppRef gives False.
  ''' </summary>
  Friend ReadOnly Property EOY() As Boolean
    Get
      Select Case m_AppRef
        Case "PRBASIC1", "PRBASIC1L", "PRBASIC1P"  '-2016/11/22
          Return False
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' True only for the three PRBASIC1 codes. BACSEnabled uses the same list.
  ''' </summary>
  Friend ReadOnly Property BACS() As Boolean
    Get
      Select Case m_AppRef
        Case "PRBASIC1", "PRBASIC1L", "PRBASIC1P"  '-2016/11/22
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Friend ReadOnly Property BACSEnabled() As Boolean
    Get
      Select Case m_AppRef
        Case "PRBASIC1", "PRBASIC1P", "PRBASIC1L"
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Sub New(ByVal fAppRef As String, fUSFile As String, fPFile As String, fIsTest As Boolean)
    m_AppRef = fAppRef
    m_UserSettingsFile = fUSFile
    m_PayrollsFile = fPFile
    m_IsTest = fIsTest
  End Sub

  ''' <summary>
  ''' An empty AppRef always denies access. An empty admin password grants it without showing a
  ''' prompt.
  ''' </summary>
  Public Function AllowAdminAccess() As Boolean
    '' Returns TRUE if Admin access granted or no pwd requred
    Dim V As Boolean = False
    If m_AppRef <> "" Then
      If AdminPassword <> "" Then
        Dim C As New CapPwd
        C.CheckPassword = New Delegates.CheckPassword(AddressOf Me.ValidAdminPassword)
        C.ShowDialog()
        If C.IsValidPassword Then
          V = True
        Else
          V = False
        End If
      Else
        V = True
      End If
    End If
    Return V
  End Function

  ''' <summary>
  ''' Sender details are asked for only after the password check passes, and cancelling them also
  ''' denies the submission.
  ''' </summary>
  Public Function AllowSubmission() As Boolean
    '' Returns TRUE if submission access granted or no pwd requred
    Dim V As Boolean = False
    If m_AppRef <> "" Then
      If SubmissionPassword <> "" Then
        Dim C As New CapPwd
        C.CheckPassword = New Delegates.CheckPassword(AddressOf Me.ValidSubPassword)
        C.ShowDialog()
        If C.IsValidPassword Then
          V = True
        Else
          V = False
        End If
      Else
        V = True
      End If
    End If
    '' Now prompt for sender details
    If V AndAlso Not PromptForDetails() Then
      '' Failed details - ignore submission
      V = False
    End If
    Return V
  End Function

  Public Function AllowSubmissionWithOutSenderDetails() As Boolean
    '' Returns TRUE if submission access granted or no pwd requred
    Dim V As Boolean = False
    If m_AppRef <> "" Then
      If SubmissionPassword <> "" Then
        Dim C As New CapPwd
        C.CheckPassword = New Delegates.CheckPassword(AddressOf Me.ValidSubPassword)
        C.ShowDialog()
        If C.IsValidPassword Then
          V = True
        Else
          V = False
        End If
      Else
        V = True
      End If
    End If
    Return V
  End Function

  Public Function PromptForDetails() As Boolean
    '' Returns false if ID/Pwd cancelled
    Dim V As Boolean = True
    ' Earlier credentials are cleared first, so after a cancel they are empty rather than left
    ' over from a previous prompt.
    m_SenderID = ""
    m_SenderPassword = ""
    Dim ASP As Boolean = ReqSenderPassword
    Dim ASI As Boolean = ReqSenderID
    ' When neither flag is set no dialog is shown, and True is returned with empty credentials.
    If ASP Or ASI Then
      Dim S As New CapSndr
      S.ShowControls(ASI, ASP, False) ' Not NEST
      S.ShowDialog()
      If S.IsValidP Then
        '' Store sender details
        If ASI Then m_SenderID = S.SenderID
        If ASP Then m_SenderPassword = S.Password
      Else
        V = False
      End If
    End If
    Return V
  End Function

  Public Function PromptForNESTDetails() As Boolean
    '' Returns false if ID/Pwd cancelled
    Dim V As Boolean = True
    ' NEST credentials are cleared before prompting, for the same reason as the HMRC ones.
    m_NestSenderID = ""
    m_NestSenderPassword = ""
    Dim ASP As Boolean = ReqSenderPassword
    Dim ASI As Boolean = ReqSenderID
    If ASP Or ASI Then
      Dim S As New CapSndr
      S.ShowControls(ASI, ASP, True) ' NEST is True
      S.ShowDialog()
      If S.IsValidP Then
        '' Store sender details
        If ASI Then m_NestSenderID = S.SenderID
        If ASP Then m_NestSenderPassword = S.Password
      Else
        V = False
      End If
    End If
    Return V
  End Function

  Public Sub DisplaySettingsScreen()
    Dim S As New AdvancedSettings
    ' The delegate binds the process to the PayrollsFile value held when the screen opens.
    Dim EOYProcess As New EndOfYearProcess(PayrollsFile)
    S.Ptr = Me
    S.ProcEOY = New Delegates.EndOfYearProcess(AddressOf EOYProcess.ProcessEndOfYear)
    S.ShowDialog()
  End Sub

  ''' <summary>
  ''' Typ is matched case-insensitively. An unknown Typ gives "ERROR" followed by Typ. The ADM and
  ''' SUB keys include AppRef, so each product code gets a different key.
  ''' </summary>
  Protected Function GetEncPwd(ByVal Typ As String) As Object
    '' Returns encrypting password
    '' Typ is one of ADM (admin) or SUB (submission)
    Dim S As String = "ERROR" & Typ
    Select Case UCase(Typ)
      Case "ADM"
        S = "ADM_KEY_PREFIX" & m_AppRef & "ADM_KEY_SUFFIX"
      Case "SUB"
        S = "SUB_KEY_PREFIX" & m_AppRef & "SUB_KEY_SUFFIX"
      Case "HMRC" ' Server status and sender password encrypt
        S = "HMRC_KEY_PLACEHOLDER"
    End Select
    Return S
  End Function

  ''' <summary>
  ''' This is an ordinal, case-sensitive string comparison.
  ''' </summary>
  Protected Function ValidAdminPassword(ByVal P As String) As Boolean
    '' CapPwds validates the password entered but we may return
    '' additional info here and act on it further as appropriate
    Return P = AdminPassword
  End Function

  Protected Function ValidSubPassword(ByVal P As String) As Boolean
    '' CapPwds validates the password entered but we may return
    '' additional info here and act on is further as appropriate
    Return P = SubmissionPassword
  End Function

  ''' <summary>
  ''' A missing or empty file gives an empty document, so every getter then reads "". Any other load
  ''' error is thrown, so no write replaces a file that could not be read.
  ''' </summary>
  Protected Function SettingsDoc() As XmlDocument
  Dim D As New XmlDocument
  Try
    D.Load(m_UserSettingsFile)
  Catch ex As Exception When Not File.Exists(m_UserSettingsFile) OrElse FileLen(m_UserSettingsFile) = 0
  End Try
  Return D
  End Function
  ''' <summary>
  ''' Save errors are thrown to the caller, so a setting that was not kept does not pass unseen.
  ''' </summary>
  Protected Function SaveSettingsDoc(ByVal Doc As XmlDocument) As Object
    Doc.Save(m_UserSettingsFile)
    Return Doc
  End Function

  Public Function StringEnc(ByVal V As String) As String
    Dim E As New Encryptor
    ' An empty input returns "" without calling the encryptor, so an empty value stays empty both
    ' ways.
    Return If(V <> "", E.EncryptString(V, GetEncPwd("HMRC")), "")
  End Function
  Public Function StringDec(ByVal V As String) As String
    Dim E As New Encryptor
    Return If(V <> "", E.DecryptString(V, GetEncPwd("HMRC")), "")
  End Function

  Public Function EncrpytPayrollsFile() As Boolean
    '' Encrypt all sender details in the Payroll file
    Dim X As FileStream = Nothing
    Dim N As XmlNodeList = Nothing
    Dim V As Boolean = False
    Try
      If My.Computer.FileSystem.FileExists(m_PayrollsFile) Then
        ' The file is opened once with FileShare.None and held from Load through Save, so no other
        ' process can change it between reading and rewriting.
        X = New FileStream(m_PayrollsFile, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
        Dim I As Integer
        Dim D As XmlDocument = New XmlDocument
        D.Load(X)
        ' Each plain SenderID is replaced by an EncSenderID element in the same Payroll. A second
        ' run finds no plain elements, so values already encrypted are never encrypted again.
        N = D.SelectNodes("Payrolls/Payroll/SenderID")
        For I = 0 To N.Count - 1
          Dim R As XmlNode = N.Item(I)
          Dim p As XmlNode = R.ParentNode
          Dim E As XmlElement = D.CreateElement("EncSenderID")
          E.InnerText = StringEnc(R.InnerText)
          p.ReplaceChild(E, R)
        Next I
        N = D.SelectNodes("Payrolls/Payroll/SenderPassword")
        For I = 0 To N.Count - 1
          Dim R As XmlNode = N.Item(I)
          Dim p As XmlNode = R.ParentNode
          Dim E As XmlElement = D.CreateElement("EncSenderPassword")
          E.InnerText = StringEnc(R.InnerText)
          p.ReplaceChild(E, R)
        Next I
        ' Load leaves the stream at its end. Truncating to zero also moves the position to 0, so
        ' Save writes the new document from the start and no bytes of the old, longer text remain
        ' after it.
        X.SetLength(0)
        D.Save(X)
        X.Close()
      End If
      ' A missing payrolls file also counts as success, with nothing changed. False is returned
      ' only after an exception, once its message has been shown.
      V = True
    Catch exp As Exception
      If X IsNot Nothing Then X.Close()
      MsgBox(exp.Message, MsgBoxStyle.Exclamation, "   Updating Payrolls File")
    End Try
    Return V
  End Function

End Class

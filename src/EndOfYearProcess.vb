' Prunes the payroll XML file at the end of a tax year, first keeping a full copy as a dated
' archive beside it. ProcessEndOfYear takes the most recent 5 April already passed and formats it
' as yyyyMMdd. ProcessCurrFile uses that date in XPath queries that remove leavers' finished
' employments, then employees left with none, then old P32 records. The current file stays open
' with exclusive access from its read until the pruned copy has been written back through the same
' stream.
Imports System.IO
Imports System.Xml
Imports System.Text

Friend Class EndOfYearProcess
    Protected PayrollsFile As String

    Public Sub New(ByVal File As String)
        PayrollsFile = File
    End Sub

    ''' <summary>
    ''' The file is loaded twice. The untouched copy becomes the archive and the pruned copy
    ''' replaces the current file. Errors are shown in a message box instead of being thrown, and
    ''' then False is returned.
    ''' </summary>
    Public Function ProcessEndOfYear() As Boolean
        Dim TaxYrEnd As Date = GetPreTaxYrEndDate()
        Dim ArchivePRFS As FileStream = Nothing
        Dim PayrollsFS As FileStream = Nothing
        Try
            Dim PayrollsDoc As New XmlDocument
            PayrollsDoc.Load(PayrollsFile)
            ' The first load goes through the path before this exclusive stream exists; the second
            ' reads from the stream, which stays open so nothing else can change the file before
            ' it is overwritten.
            PayrollsFS = GetPayrollsFile(PayrollsFile)
            Dim PayrollsDoc2 As New XmlDocument
            PayrollsDoc2.Load(PayrollsFS)
            ProcessPrevFile(PayrollsDoc, Format(TaxYrEnd, "yyyyMMdd"))
            ProcessCurrFile(PayrollsDoc2, Format(TaxYrEnd, "yyyyMMdd"))
            ArchivePRFS = GetArchivePayrollsFile(PayrollsFile, TaxYrEnd)
            SaveFS(PayrollsDoc, ArchivePRFS)
            ' Writing the pruned copy last means a failure while saving the archive leaves the
            ' current file unchanged.
            SaveFS(PayrollsDoc2, PayrollsFS)
            PayrollsFS.Close()
            ArchivePRFS.Close()
            Return True
        Catch ex As Exception
            If (ArchivePRFS IsNot Nothing) Then ArchivePRFS.Close()
            If (PayrollsFS IsNot Nothing) Then PayrollsFS.Close()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Function

    Protected Function GetPreTaxYrEndDate() As Date
        ' On 5 April itself the previous year's 5 April is returned; from 6 April onward, this
        ' year's.
        Dim Today As Date = Now.Date
        Dim PrevSelTaxYrEnd As Date = New Date(Now.Year, 4, 5)
        If PrevSelTaxYrEnd >= Today Then
            PrevSelTaxYrEnd = PrevSelTaxYrEnd.AddYears(-1)
        End If
        Return PrevSelTaxYrEnd
    End Function
    Protected Function GetArchivePayrollsFile(ByVal PR As String, ByVal TYD As Date) As FileStream
        Dim Path As String = My.Computer.FileSystem.GetFileInfo(PR).DirectoryName
        Dim File As String = My.Computer.FileSystem.GetFileInfo(PR).Name
        Dim DotD As String = Format(TYD, "yyyyMMdd")
        Dim LenF As Integer = Len(File)
        ' Matches earlier archives of the same date, both unnumbered and numbered ones such as
        ' "yyyyMMdd 2 Payrolls.xml".
        Dim Files As IO.FileInfo() = My.Computer.FileSystem.GetFileInfo(PR).Directory.GetFiles(DotD & " " & "*" & File)
        If Files.Length = 0 Then
            File = DotD & " " & File
        Else
            Dim MaxCount As Integer = 0
            For z As Integer = 0 To Files.Length - 1
                Dim TmpFile As String = Files(z).Name
                ' Skips the 9-character date-and-space prefix and drops the file name: "yyyyMMdd 2
                ' Payrolls.xml" (23 characters, name 12) gives "2 ", trimmed to "2", while the
                ' unnumbered archive gives "", which Val reads as 0.
                TmpFile = Trim(Mid(TmpFile, 10, Len(TmpFile) - 9 - LenF))
                If Val(TmpFile) > MaxCount Then
                    MaxCount = Val(TmpFile)
                End If
            Next
            MaxCount = MaxCount + 1
            ' With only the unnumbered archive present, the new one is numbered 1.
            File = DotD & " " & MaxCount & " " & File
        End If
        Path = Path & IIf(Right(Path, 1) <> "\", "\", "") & File
        Return New FileStream(Path, FileMode.Create, FileAccess.ReadWrite, FileShare.None)
    End Function

    Protected Function GetPayrollsFile(ByVal PR As String) As FileStream
        Return New FileStream(PR, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
    End Function

    Protected Sub SaveFS(ByVal Doc As XmlDocument, ByVal FS As FileStream)
        ' Truncating first stops bytes of longer old content from trailing the saved document.
        FS.SetLength(0)
        Doc.Save(FS)
    End Sub

    Protected Sub ProcessPrevFile(ByRef Doc As XmlDocument, ByVal Dt As String)
        'Do Nothing
    End Sub

    Protected Sub ProcessCurrFile(ByRef Doc As XmlDocument, ByVal Dt As String)
        'Employments - leavers
        Dim EmploymentXP As New StringBuilder
        ' XPath compares both sides numerically, so a missing date is never removed. Only a leaver's
        ' Employment is removed, and only when none of its payments is dated after the tax year end.
        EmploymentXP.AppendFormat("Payrolls/Payroll/Employees/Employee[translate(EmployeeDetails/Employment/LeavingDate,'-','')<='{0}']/Employment[translate(Payment/PmtDate,'-','')<='{0}' and not(Payment[translate(PmtDate,'-','')>'{0}'])]", Dt)
        DeleteNodes(Doc, EmploymentXP.ToString)
        'Employees - leavers
        Dim EmployeeXP As New StringBuilder
        ' Runs after the Employment removal, so an employee whose employments were all just
        ' removed now qualifies.
        EmployeeXP.AppendFormat("Payrolls/Payroll/Employees/Employee[(translate(EmployeeDetails/Employment/LeavingDate,'-','')<='{0}') and not(Employment)]", Dt)
        DeleteNodes(Doc, EmployeeXP.ToString)
        'P32s
        Dim P32XP As New StringBuilder
        P32XP.AppendFormat("Payrolls/Payroll/P32s/P32[translate(TYStartDate,'-','')<='{0}']", Dt)
        DeleteNodes(Doc, P32XP.ToString)
    End Sub

    Protected Sub DeleteNodes(ByRef Doc As XmlDocument, ByVal XP As String)
        Dim Node As XmlNode
        ' Each pass looks up the first remaining match again after removing the previous one, and
        ' stops when nothing matches.
        Do
            Node = Doc.SelectSingleNode(XP)
            If Node IsNot Nothing Then
                Node.ParentNode.RemoveChild(Node)
            End If
        Loop Until Node Is Nothing
    End Sub
End Class

''' <summary>
''' Delegate signatures for a password check and an end-of-year routine, both Boolean.
''' </summary>
Module Delegates
    Friend Delegate Function CheckPassword(ByVal PwdToCheck As String) As Boolean
    Friend Delegate Function EndOfYearProcess() As Boolean
End Module

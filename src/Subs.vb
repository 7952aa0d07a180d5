''' <summary>
''' Maps "1", "T", "TRUE", "Y", "YES" in any case to True; anything else to False.
''' </summary>
Module Subs
    Friend Function StoB(ByVal S As String) As Boolean
        Select Case UCase(S)
            Case "1", "T", "TRUE", "Y", "YES"
                Return True
            Case Else
                Return False
        End Select
    End Function
End Module

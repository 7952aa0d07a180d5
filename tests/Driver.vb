<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the dialogs that a call opens, from a Forms timer on the test's own thread: each tick
''' closes an open message box, keeping its caption, or hands the dialog on top to the next step.
''' </summary>
Public Class Driver
  Public ReadOnly Forms As New List(Of String)
  Public ReadOnly Messages As New List(Of String)
  Private ReadOnly Steps As Queue(Of Action(Of Form))
  Private Busy As Boolean

  Sub New(ByVal ParamArray Steps() As Action(Of Form))
    Me.Steps = New Queue(Of Action(Of Form))(Steps)
  End Sub

  Function Run(Of T)(ByVal Job As Func(Of T)) As T
    Dim Tm As New Timer With {.Interval = 50}
    AddHandler Tm.Tick, AddressOf Tick
    Tm.Start()
    Try
      Return Job()
    Finally
      Tm.Dispose()
    End Try
  End Function

  Sub Run(ByVal Job As Action)
    Run(Function()
          Job()
          Return True
        End Function)
  End Sub

  Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
    If Application.OpenForms.Count = 0 Then Return
    Dim F As Form = Application.OpenForms(Application.OpenForms.Count - 1)
    If F.GetType().Name = "MessageBoxForm" Then
      Messages.Add(F.Text.Trim())
      F.Close()
    ElseIf Busy Then
      Return
    ElseIf Steps.Count > 0 Then
      ' Run after this tick, so that the timer ticks on while the step opens a message box.
      Dim S As Action(Of Form) = Steps.Dequeue()
      Forms.Add(F.Name)
      Busy = True
      F.BeginInvoke(Sub()
                      S(F)
                      Busy = False
                    End Sub)
    Else
      F.Dispose()
    End If
  End Sub

  ''' <summary>
  ''' A step that sets the named controls (a Boolean checks a CheckBox, else the value is the text),
  ''' then presses the button.
  ''' </summary>
  Shared Function Press(ByVal Button As String, ByVal ParamArray Values() As Object) As Action(Of Form)
    Return Sub(F)
             For I As Integer = 0 To Values.Length - 1 Step 2
               Dim C As Control = F.Controls.Find(Values(I), True)(0)
               If TypeOf C Is CheckBox Then CType(C, CheckBox).Checked = Values(I + 1) Else C.Text = Values(I + 1)
             Next
             CType(F.Controls.Find(Button, True)(0), Button).PerformClick()
           End Sub
  End Function

  Shared Function NewFile() As String
    Return IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
  End Function
End Class

Public Module MessageBoxes
   ''' <summary>
   ''' The box shows only Yes and No buttons, so the result is DialogResult.Yes or DialogResult.No.
   ''' </summary>
   Public Function AskQuestion(ByVal text As String, ByVal caption As String) As DialogResult
      Return MessageBox.Show(text, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
   End Function

   Public Sub ShowInfo(ByVal text As String, ByVal caption As String)
      MessageBox.Show(text, caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
   End Sub

   Public Sub ShowError(ByVal text As String, ByVal caption As String)
      MessageBox.Show(text, caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
   End Sub

   Public Sub ShowWarning(ByVal text As String, ByVal caption As String)
      MessageBox.Show(text, caption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
   End Sub
End Module

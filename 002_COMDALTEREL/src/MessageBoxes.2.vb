Module MessageBoxes
    Sub ShowWarning(ByVal message As String, ByVal title As String)
        MessageBox.Show(message, title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Sub ShowError(ByVal message As String, ByVal title As String)
        MessageBox.Show(message, title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Sub ShowInfo(ByVal message As String, ByVal title As String)
        MessageBox.Show(message, title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' The box shows only Yes and No buttons, so the result is DialogResult.Yes or DialogResult.No.
    ''' </summary>
    Function AskQuestion(ByVal question As String, ByVal title As String) As DialogResult
        Return MessageBox.Show(question, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    End Function

End Module

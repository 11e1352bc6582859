Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap

Public Class RegMasterForm

   ''' <summary>
   ''' Windows Forms and the common dialogs opened from this form need a single-threaded apartment
   ''' on the UI thread, so the entry point carries this attribute. Application.Run blocks until the
   ''' main form closes.
   ''' </summary>
   <System.STAThread()> _
   Public Shared Sub Main()
      System.Windows.Forms.Application.Run(New RegMasterForm)
   End Sub

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      'Add any initialization after the InitializeComponent() call

   End Sub

   ''' <summary>
   ''' End stops the whole process at once, so the form's closing events and any pending Finally
   ''' blocks elsewhere do not run.
   ''' </summary>
   Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
      End
   End Sub

   ''' <summary>
   ''' Adds the typed name after rejecting one that has a space at any position after its first
   ''' character. An empty box adds nothing. CheckReady runs in every case so the Go button follows
   ''' the list count.
   ''' </summary>
   Private Sub btnAddComputer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddComputer.Click
      If editComputer.Text.Length > 0 Then
         If editComputer.Text.LastIndexOf(" ") > 0 Then
            MessageBoxes.ShowError("A computer name cannot contain spaces!", "Computer name invalid")
            Exit Sub
         End If
         AddComputer(editComputer.Text, True)
      End If
      CheckReady()
   End Sub

   ''' <summary>
   ''' Appends a computer name and by default refuses one already in the list, comparing in lower
   ''' case: with "Server1" listed, adding "SERVER1" shows an error and changes nothing. The
   ''' text-file import passes False to skip this check. On success the edit box is cleared and the
   ''' status line is recounted.
   ''' </summary>
   Private Sub AddComputer(ByVal compname As String, Optional ByVal bCheckExists As Boolean = True)
      Dim existing As String
      If bCheckExists Then
         ' The For Each variable is a String, so each item is cast to String and the list is
         ' expected to hold only names.
         For Each existing In ComputerList.Items
            If existing.ToLower() = compname.ToLower() Then
               MessageBoxes.ShowError(compname & " is already part of the list", "Computer Exists")
               Exit Sub
            End If
         Next
      End If
      ComputerList.Items.Add(compname)
      editComputer.Clear()
      UpdateComputerListStatus()
   End Sub

   ''' <summary>
   ''' Runs just before the context menu opens, so each item's enabled state matches the list at
   ''' that moment.
   ''' </summary>
   Private Sub mnuComputerContext_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComputerContext.Popup
      mnuClearComputerList.Enabled = ComputerList.Items.Count > 0
      mnuRemoveComputer.Enabled = ComputerList.SelectedItems.Count > 0
      mnuExportCompList.Enabled = ComputerList.Items.Count > 0
   End Sub

   Private Sub mnuRemoveComputer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveComputer.Click
      RemoveComputer()
   End Sub

   ''' <summary>
   ''' Asks before removing. The count in the prompt is the current selection, and the status line
   ''' is refreshed whatever the answer.
   ''' </summary>
   Private Sub RemoveComputer()
      If MessageBoxes.AskQuestion("Are you sure you want to remove the selected " & ComputerList.SelectedItems.Count & " computer name(s)?", "Remove selected computer(s)") = DialogResult.Yes Then
         Dim i As Integer
         ' Removes from the highest selected index down, so each removal leaves the lower indices
         ' still to be removed unchanged. With indices 1 and 3 selected, 3 goes first and then 1.
         ' Removing 1 first would shift the old item 3 to index 2.
         For i = ComputerList.SelectedIndices.Count - 1 To 0 Step -1
            ComputerList.Items.RemoveAt(ComputerList.SelectedIndices(i))
         Next
      End If
      UpdateComputerListStatus()
   End Sub

   ''' <summary>
   ''' Order matters here. Registration data is read before the blocked-key check and before the
   ''' title is built. An unregistered copy gets one chance to register through the dialog. The data
   ''' is re-read only when that dialog returns OK, and the title carries an unregistered notice if
   ''' the copy is still unregistered.
   ''' </summary>
   Private Sub RegMasterForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      RMConstants.GetRegistrationInfo()
      ' A key reported as blocked shows an error, and End then terminates the process before the
      ' window appears.
      If RMConstants.IsBlockedKey(RMConstants.RegistrationKey) = True Then
         MessageBoxes.ShowError("You are attempting to use a stolen/hacked registration key." & vbCrLf & "DALTEREL, INC. reserves the right to report you to the" & vbCrLf & "appropriate authorities!" & vbCrLf & vbCrLf & "This program will exit IMMEDIATELY!", "BLOCKED REGISTRATION KEY")
         End
      End If
      Me.Text = RMConstants.GetAppName() & " " & RMConstants.GetVersion()
      If Not RMConstants.IsRegistered Then
         Dim regForm As RegistrationForm = New RegistrationForm
         If regForm.ShowDialog() = DialogResult.OK Then
            RMConstants.GetRegistrationInfo()
         End If
         If Not RMConstants.IsRegistered Then
            Me.Text = Me.Text & " (UNREGISTERED: http://www.dalterel.example)"
         End If
      End If
      ' Puts the caret in the name box and, through CheckReady, sets Go and the status message for
      ' the empty lists at startup.
      editComputer.Focus()
      CheckReady()
   End Sub

   ''' <summary>
   ''' A new action is added only when the editor returns OK. Cancelling leaves the list untouched.
   ''' </summary>
   Private Sub btnAddKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddKey.Click
      Dim keyForm As RegKeyForm = New RegKeyForm
      If keyForm.ShowDialog() = DialogResult.OK Then
         AddRegKeyAction(keyForm.GetRegKeyAction())
      End If
      CheckReady()
   End Sub

   ''' <summary>
   ''' The list holds the action objects themselves. btnGo_Click, EditSelected and SaveRegActions
   ''' read them back from Items by casting to RegKeyAction.
   ''' </summary>
   Private Sub AddRegKeyAction(ByRef rka As RegKeyAction)
      RegActionList.Items.Add(rka)
   End Sub

   ''' <summary>
   ''' A right-click with fewer than two names selected moves the selection to the name under the
   ''' pointer, so the context menu acts on that name. With two or more selected, the selection is
   ''' kept and the menu acts on all of them. IndexFromPoint returns -1 when no item is under the
   ''' point, and a left click there clears the selection.
   ''' </summary>
   Private Sub ComputerList_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComputerList.MouseDown
      If e.Button = MouseButtons.Right And ComputerList.SelectedItems.Count < 2 Then
         If ComputerList.IndexFromPoint(e.X, e.Y) >= 0 Then
            ComputerList.ClearSelected()
            ComputerList.SelectedIndex = ComputerList.IndexFromPoint(e.X, e.Y)
         End If
      ElseIf e.Button = MouseButtons.Left AndAlso ComputerList.IndexFromPoint(e.X, e.Y) < 0 Then
         ComputerList.ClearSelected()
      End If
   End Sub

   ''' <summary>
   ''' The count test skips the question when the list is already empty. The status line is
   ''' refreshed either way.
   ''' </summary>
   Private Sub mnuClearComputerList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearComputerList.Click
      If ComputerList.Items.Count > 0 AndAlso MessageBoxes.AskQuestion("Are you sure you want to clear the entire computer list?", "Clear Computer List") = DialogResult.Yes Then
         ComputerList.Items.Clear()
      End If
      UpdateComputerListStatus()
   End Sub

   Private Sub SetStatusText(ByVal txt As String)
      StatusBar.Text = txt
   End Sub

   Private Sub ComputerList_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComputerList.MouseHover
      UpdateComputerListStatus()
   End Sub

   ''' <summary>
   ''' Produces text such as "5 computer names. 2 computer names selected." It is called on hover
   ''' and on every selection change.
   ''' </summary>
   Private Sub UpdateComputerListStatus()
      SetStatusText(ComputerList.Items.Count & " computer names. " & ComputerList.SelectedItems.Count & " computer names selected.")
   End Sub

   Private Sub ComputerList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComputerList.SelectedIndexChanged
      UpdateComputerListStatus()
   End Sub

   ''' <summary>
   ''' Enter goes through the Add button's click handler, so the same space and duplicate checks
   ''' apply as for a mouse click.
   ''' </summary>
   Private Sub editComputer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles editComputer.KeyDown
      If e.KeyData = Keys.Enter And editComputer.Text.Length > 0 Then
         btnAddComputer.PerformClick()
      End If
      btnAddComputer.Enabled = editComputer.Text.Length > 0
   End Sub

   ''' <summary>
   ''' Asks for confirmation only when at least one action writes or deletes, so a list of read-only
   ''' actions runs without a prompt. Both list boxes are passed to the execution dialog, which runs
   ''' modally. Its Results text replaces the "Please wait..." text once the dialog closes, and the
   ''' status line returns to "Ready".
   ''' </summary>
   Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
      Dim hasModifyingActions As Boolean = False
      Dim executeDlg As RMExecuteDlg
      Dim rka As RegKeyAction
      For Each rka In RegActionList.Items
         ' Each item is cast to RegKeyAction, and the loop checks every action without stopping at
         ' the first match.
         If rka.ActionType = RegActionType.DELETE Or rka.ActionType = RegActionType.WRITE Then
            hasModifyingActions = True
         End If
      Next
      If hasModifyingActions AndAlso MessageBoxes.AskQuestion("You have one or more write/delete actions. These actions will modify the registry " & vbCrLf & "for the computers in the computer list. Are you sure you want to continue?", "WARNING: Action(s) will modify registry keys") <> DialogResult.Yes Then
         Exit Sub
      End If
      ResultsText.Text = "Please wait..."
      SetStatusText("Performing " & RegActionList.Items.Count & " registry action(s) on " & ComputerList.Items.Count & " computer(s). Please Wait...")
      executeDlg = New RMExecuteDlg(ComputerList, RegActionList)
      executeDlg.ShowDialog()
      ResultsText.Text = executeDlg.Results
      SetStatusText("Ready")
   End Sub

   Private Sub mnuClearResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearResults.Click
      If MessageBoxes.AskQuestion("Are you sure you want to clear the results screen?", "Clear Results") = DialogResult.Yes Then
         ResultsText.Text = ""
      End If
   End Sub

   ''' <summary>
   ''' Clear and Save are offered only when the results box holds text.
   ''' </summary>
   Private Sub mnuResultsContext_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResultsContext.Popup
      mnuClearResults.Enabled = ResultsText.TextLength > 0
      mnuSaveResults.Enabled = ResultsText.TextLength > 0
   End Sub

   Private Sub mnuClearAllRegAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearAllRegAction.Click
      If MessageBoxes.AskQuestion("Are you sure you want to remove all registry actions from this list?", "Remove registry actions") = DialogResult.Yes Then
         RegActionList.Items.Clear()
      End If
   End Sub

   Private Sub mnuAddRegAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddRegAction.Click
      btnAddKey.PerformClick()
   End Sub

   ''' <summary>
   ''' Edit and Delete need a selection, while Clear and Export need at least one action in the
   ''' list.
   ''' </summary>
   Private Sub mnuRegActionContext_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRegActionContext.Popup
      mnuEditRegAction.Enabled = RegActionList.SelectedItems.Count > 0
      mnuClearAllRegAction.Enabled = RegActionList.Items.Count > 0
      mnuDeleteRegAction.Enabled = RegActionList.SelectedItems.Count > 0
      mnuExportRegActions.Enabled = RegActionList.Items.Count > 0
   End Sub

   Private Sub mnuDeleteRegAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteRegAction.Click
      DeleteRegAction()
   End Sub

   ''' <summary>
   ''' Uses the same highest-index-first removal as RemoveComputer, so the remaining selected
   ''' indices stay valid. Afterwards the Delete button stays enabled only if something is still
   ''' selected.
   ''' </summary>
   Private Sub DeleteRegAction()
      If MessageBoxes.AskQuestion("Are you sure you want to remove the selected " & RegActionList.SelectedItems.Count & " registry action(s)?", "Remove registry action(s)") = DialogResult.Yes Then
         Dim i As Integer
         For i = RegActionList.SelectedIndices.Count - 1 To 0 Step -1
            RegActionList.Items.RemoveAt(RegActionList.SelectedIndices(i))
         Next
      End If
      btnDeleteKey.Enabled = RegActionList.SelectedItems.Count > 0
   End Sub

   ''' <summary>
   ''' Applies the same selection rules as ComputerList_MouseDown, then shows the action counts on
   ''' the status line.
   ''' </summary>
   Private Sub RegActionList_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RegActionList.MouseDown
      If e.Button = MouseButtons.Right And RegActionList.SelectedItems.Count < 2 Then
         If RegActionList.IndexFromPoint(e.X, e.Y) >= 0 Then
            RegActionList.ClearSelected()
            RegActionList.SelectedIndex = RegActionList.IndexFromPoint(e.X, e.Y)
         End If
      ElseIf e.Button = MouseButtons.Left AndAlso RegActionList.IndexFromPoint(e.X, e.Y) < 0 Then
         RegActionList.ClearSelected()
      End If
      UpdateRegActionListStatus()
   End Sub

   ''' <summary>
   ''' Double-clicking with an action selected edits it. With nothing selected it starts a new
   ''' action instead.
   ''' </summary>
   Private Sub RegActionList_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegActionList.DoubleClick
      If RegActionList.SelectedItems.Count > 0 Then
         EditSelected()
      Else
         btnAddKey.PerformClick()
      End If
   End Sub

   ''' <summary>
   ''' Only the first selected action is edited, in a RegKeyForm loaded with it. On OK the old
   ''' object is removed and the returned action is appended, so an edited action moves to the end
   ''' of the list. On Cancel the list is unchanged.
   ''' </summary>
   Private Sub EditSelected()
      If RegActionList.SelectedIndices.Count > 0 Then
         Dim rka As RegKeyAction = CType(RegActionList.SelectedItems(0), RegKeyAction)
         Dim keyForm As RegKeyForm = New RegKeyForm(rka)
         If keyForm.ShowDialog() = DialogResult.OK Then
            RegActionList.Items.Remove(rka)
            RegActionList.Items.Add(keyForm.GetRegKeyAction())
         End If
      End If
      UpdateRegActionListStatus()
   End Sub

   Private Sub UpdateRegActionListStatus()
      SetStatusText(RegActionList.Items.Count & " registry actions. " & RegActionList.SelectedItems.Count & " registry actions selected.")
   End Sub

   Private Sub RegActionList_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegActionList.Enter
      UpdateRegActionListStatus()
   End Sub

   Private Sub RegActionList_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegActionList.MouseHover
      UpdateRegActionListStatus()
   End Sub

   ''' <summary>
   ''' Leaving either list calls CheckReady, which restores the Go button state and the readiness
   ''' message that the hover handlers replaced with counts.
   ''' </summary>
   Private Sub RegActionList_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegActionList.MouseLeave
      CheckReady()
   End Sub

   Private Sub ComputerList_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComputerList.MouseLeave
      CheckReady()
   End Sub

   ''' <summary>
   ''' Go is disabled first and enabled only when both lists have entries. The status line names the
   ''' first missing input, checking computers before actions. With three names and no actions it
   ''' reads "Please specify at least one registry action." and Go stays off.
   ''' </summary>
   Private Sub CheckReady()
      btnGo.Enabled = False
      If ComputerList.Items.Count = 0 Then
         SetStatusText("Please enter at least one computer name.")
         Exit Sub
      End If
      If RegActionList.Items.Count = 0 Then
         SetStatusText("Please specify at least one registry action.")
         Exit Sub
      End If
      SetStatusText("Ready")
      btnGo.Enabled = True
   End Sub

   ''' <summary>
   ''' Blanks the status line while the pointer is over the results. ResultsText_MouseLeave restores
   ''' it through CheckReady.
   ''' </summary>
   Private Sub ResultsText_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResultsText.MouseHover
      SetStatusText("")
   End Sub

   Private Sub ResultsText_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResultsText.MouseLeave
      CheckReady()
   End Sub

   ''' <summary>
   ''' Removes spaces when the space key is released. Assigning Text moves the caret to the start,
   ''' so it is put back at the end to keep typing in place.
   ''' </summary>
   Private Sub editComputer_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles editComputer.KeyUp
      If e.KeyData = Keys.Space Then
         editComputer.Text = editComputer.Text.Replace(" ", "")
         editComputer.SelectionStart = editComputer.Text.Length
      End If
   End Sub

   Private Sub mnuEditRegAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRegAction.Click
      EditSelected()
   End Sub

   ''' <summary>
   ''' Keeps the Delete button in step with the selection after each click in the action list.
   ''' </summary>
   Private Sub RegActionList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegActionList.Click
      btnDeleteKey.Enabled = RegActionList.SelectedItems.Count > 0
   End Sub

   Private Sub btnDeleteKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteKey.Click
      DeleteRegAction()
   End Sub

   ''' <summary>
   ''' Double-clicking a name offers to remove the selected names, and the usual confirmation
   ''' applies.
   ''' </summary>
   Private Sub ComputerList_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComputerList.DoubleClick
      If ComputerList.SelectedItems.Count > 0 Then
         RemoveComputer()
      End If
   End Sub

   ''' <summary>
   ''' Each LF in the results becomes CRLF in the saved file. The writer is closed in Finally
   ''' whether the write succeeds or fails. Any exception produces one generic error naming the
   ''' file.
   ''' </summary>
   Private Sub mnuSaveResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveResults.Click
      Dim writer As StreamWriter = Nothing
      If ResultsSaveFileDialog.ShowDialog() = DialogResult.OK Then
         Try
            writer = New StreamWriter(ResultsSaveFileDialog.FileName)
            Dim resultText As String = ResultsText.Text.Replace(vbLf, vbCrLf)
            writer.Write(resultText)
            MessageBoxes.ShowInfo("Results saved to " & ResultsSaveFileDialog.FileName & ".", "Results saved successfully.")
         Catch ex As Exception
            MessageBoxes.ShowError("Unable to save to " & ResultsSaveFileDialog.FileName & "!", "Error Saving")
         Finally
            If Not writer Is Nothing Then
               writer.Close()
            End If
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Strips spaces on every text change, including pasted text, so the box does not keep a space.
   ''' The length test skips empty text.
   ''' </summary>
   Private Sub editComputer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editComputer.TextChanged
      If editComputer.Text.Length > 0 Then
         editComputer.Text = editComputer.Text.Replace(" ", "")
         editComputer.SelectionStart = editComputer.Text.Length
      End If
   End Sub

   ''' <summary>
   ''' KeyData includes the modifier keys, so Keys.Control Or Keys.A matches Ctrl+A only when Shift
   ''' and Alt are not held. Ctrl+A selects every name one index at a time, Escape clears the
   ''' selection, and Delete goes through the confirming RemoveComputer.
   ''' </summary>
   Private Sub ComputerList_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComputerList.KeyUp
      Dim i As Integer
      Select Case e.KeyData
         Case Keys.Delete
            RemoveComputer()
         Case Keys.Control Or Keys.A
            For i = 0 To ComputerList.Items.Count - 1
               ComputerList.SetSelected(i, True)
            Next
         Case Keys.Escape
            ComputerList.ClearSelected()
      End Select
   End Sub

   Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
      Dim dlg As AboutDlg = New AboutDlg
      dlg.ShowDialog()
   End Sub

   ''' <summary>
   ''' A click clears the box when it holds exactly "computername" in any letter case, so the user
   ''' can type a name straight away.
   ''' </summary>
   Private Sub editComputer_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles editComputer.MouseDown
      If editComputer.Text.ToLower() = "computername" Then
         editComputer.Text = ""
      End If
   End Sub

   ''' <summary>
   ''' Handles the same keys as the computer list, but on KeyDown. Enter edits the first selected
   ''' action, or starts a new one when nothing is selected.
   ''' </summary>
   Private Sub RegActionList_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RegActionList.KeyDown
      Dim i As Integer
      Select Case e.KeyData
         Case Keys.Delete
            DeleteRegAction()
         Case Keys.Control Or Keys.A
            For i = 0 To RegActionList.Items.Count - 1
               RegActionList.SetSelected(i, True)
            Next
         Case Keys.Escape
            RegActionList.ClearSelected()
         Case Keys.Enter
            If RegActionList.SelectedItems.Count > 0 Then
               EditSelected()
            Else
               btnAddKey.PerformClick()
            End If
      End Select
   End Sub

   ''' <summary>
   ''' The current actions are cleared as soon as a file is chosen, before it is read, so a failed
   ''' import leaves the list empty. FilterIndex is 1-based and picks the reader. The first filter
   ''' loads the SOAP file written by SaveRegActions. The second hands the file and the list box to
   ''' ImportRegStatusDlg, whose report replaces the results text. Any other index reads nothing.
   ''' </summary>
   Private Sub btnImportKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportKey.Click
      If RegOpenFileDialog.ShowDialog() = DialogResult.OK Then
         RegActionList.Items.Clear()
         Select Case RegOpenFileDialog.FilterIndex
            Case 1
               DeserializeRegActions(RegOpenFileDialog.FileName)
            Case 2
               Dim statusDlg As ImportRegStatusDlg
               statusDlg = New ImportRegStatusDlg(RegOpenFileDialog.FileName, RegActionList)
               statusDlg.ShowDialog()
               ResultsText.Text = statusDlg.ResultsText
         End Select
      End If
   End Sub

   ''' <summary>
   ''' The selector is attached before Deserialize so the types in the file are checked as they are
   ''' read. A disallowed type, a root that is not an ArrayList, or an element that is not a
   ''' RegKeyAction throws into the Catch, which shows the exception message. Actions added before a
   ''' bad element stay in the list. The stream is closed in Finally in every case.
   ''' </summary>
   Private Sub DeserializeRegActions(ByVal filename As String)
      Dim fs As FileStream = Nothing
      Dim actions As ArrayList
      Dim formatter As SoapFormatter
      Dim rka As RegKeyAction
      Try
         fs = File.OpenRead(filename)
         formatter = New SoapFormatter
         formatter.SurrogateSelector = New RegActionsSelector
         actions = CType(formatter.Deserialize(fs), ArrayList)
         For Each rka In actions
            RegActionList.Items.Add(rka)
         Next
      Catch ex As Exception
         MessageBoxes.ShowError("Unable to import registry actions from " & filename & vbCrLf & vbCrLf & ex.Message, "Error importing registry actions")
      Finally
         If Not fs Is Nothing Then
            fs.Close()
         End If
      End Try
   End Sub

   ''' <summary>
   ''' The title is rebuilt from the name and version each time, so the unregistered notice appears
   ''' at most once and disappears after a successful registration.
   ''' </summary>
   Private Sub mnuHelpRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpRegister.Click
      Dim regForm As RegistrationForm = New RegistrationForm
      If regForm.ShowDialog() = DialogResult.OK Then
         RMConstants.GetRegistrationInfo()
      End If
      Me.Text = RMConstants.GetAppName() & " " & RMConstants.GetVersion()
      If Not RMConstants.IsRegistered Then
         Me.Text = Me.Text & " (UNREGISTERED: http://www.dalterel.example)"
      End If
   End Sub

   ''' <summary>
   ''' "license.txt" is a relative path, resolved against the current directory rather than the
   ''' program's folder. The text is read in full before the dialog opens, so closing the reader in
   ''' Finally does not affect it. The dialog is modeless, so the main form stays usable. Any
   ''' failure shows one generic message.
   ''' </summary>
   Private Sub mnuHelpLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpLicense.Click
      Dim reader As StreamReader = Nothing
      Try
         reader = New StreamReader("license.txt")
         Dim textDlg As ShowTextDlg
         Dim licenseText As String = reader.ReadToEnd()
         textDlg = New ShowTextDlg("EULA", licenseText)
         textDlg.Show()
      Catch ex As Exception
         MessageBoxes.ShowError("Unable to load license file!", "Error")
      Finally
         If Not reader Is Nothing Then
            reader.Close()
         End If
      End Try
   End Sub

   ''' <summary>
   ''' The help file name is relative too, so it is looked up from the current directory.
   ''' </summary>
   Private Sub mnuHelpContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpContents.Click
      Help.ShowHelp(Me, "rmhelp.chm")
   End Sub

   Private Sub mnuHelpIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpIndex.Click
      Help.ShowHelpIndex(Me, "rmhelp.chm")
   End Sub

   Private Sub mnuFileImportReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileImportReg.Click
      btnImportKey.PerformClick()
   End Sub

   ''' <summary>
   ''' The menu-bar Edit menus apply the same enable rules as the list context menus.
   ''' </summary>
   Private Sub mnuEditComputers_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditComputers.Popup
      mnuComputerRemove.Enabled = ComputerList.SelectedItems.Count > 0
      mnuComputerClear.Enabled = ComputerList.Items.Count > 0
   End Sub

   Private Sub mnuEditRegistry_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRegistry.Popup
      mnuEditRegistryAdd.Enabled = True
      mnuEditRegistryDelete.Enabled = RegActionList.SelectedItems.Count > 0
      mnuEditRegistryClear.Enabled = RegActionList.Items.Count > 0
   End Sub

   ''' <summary>
   ''' Menu-bar items forward to the context-menu or button handlers through PerformClick, so each
   ''' command's checks and confirmations live in one place.
   ''' </summary>
   Private Sub mnuComputerRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComputerRemove.Click
      mnuRemoveComputer.PerformClick()
   End Sub

   Private Sub mnuComputerClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComputerClear.Click
      mnuClearComputerList.PerformClick()
   End Sub

   Private Sub mnuEditRegistryAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRegistryAdd.Click
      btnAddKey.PerformClick()
   End Sub

   Private Sub mnuEditRegistryDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRegistryDelete.Click
      btnDeleteKey.PerformClick()
   End Sub

   Private Sub mnuEditRegistryClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRegistryClear.Click
      mnuClearAllRegAction.PerformClick()
   End Sub

   Private Sub mnuFileMenu_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileMenu.Popup
      mnuFileClearResults.Enabled = ResultsText.TextLength > 0
      mnuFileSaveResultsAs.Enabled = ResultsText.TextLength > 0
   End Sub

   Private Sub mnuFileClearResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileClearResults.Click
      mnuClearResults.PerformClick()
   End Sub

   Private Sub mnuFileSaveResultsAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSaveResultsAs.Click
      mnuSaveResults.PerformClick()
   End Sub

   Private Sub mnuImportRegAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportRegAction.Click
      btnImportKey.PerformClick()
   End Sub

   ''' <summary>
   ''' Reads the chosen file one line at a time until ReadLine returns Nothing at end of file. Each
   ''' line is trimmed and stripped of spaces and double quotes, so a line "WS 01" in quotes becomes
   ''' WS01. It is then added without a duplicate check. An exception stops the import partway, and
   ''' names already added stay in the list.
   ''' </summary>
   Private Sub mnuImportCompTxt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportCompTxt.Click
      Dim reader As StreamReader = Nothing
      If CompOpenFileDialog.ShowDialog() = DialogResult.OK Then
         Try
            reader = New StreamReader(CompOpenFileDialog.FileName)
            Dim line As String
            Do
               line = reader.ReadLine()
               ' In VB a Nothing string compares equal to "", so the second test is also False at
               ' end of file. And evaluates both sides, and that comparison does not throw for
               ' Nothing.
               If Not line Is Nothing And Not line = "" Then
                  AddComputer(line.Trim().Replace(" ", "").Replace("""", ""), False)
               End If
            Loop While Not line Is Nothing
         Catch ex As Exception
            MessageBoxes.ShowError("Unable to import " & CompOpenFileDialog.FileName & "!" & vbCrLf & vbCrLf & ex.Message, "Error importing computer list")
         Finally
            If Not reader Is Nothing Then
               reader.Close()
            End If
         End Try
      End If
   End Sub

   Private Sub mnuFileImportFromTxt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileImportFromTxt.Click
      mnuImportCompTxt.PerformClick()
   End Sub

   ''' <summary>
   ''' The import form receives the computer list box itself and is shown modally.
   ''' </summary>
   Private Sub mnuFileImportFromAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileImportFromAD.Click
      Dim importForm As ADComputerImportForm
      importForm = New ADComputerImportForm(ComputerList)
      importForm.ShowDialog()
   End Sub

   Private Sub mnuImportCompAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportCompAD.Click
      mnuFileImportFromAD.PerformClick()
   End Sub

   ''' <summary>
   ''' The wait cursor is restored whether or not the write succeeds, because SaveCompList catches
   ''' its own errors and returns False. The success message appears only on True.
   ''' </summary>
   Private Sub mnuExportCompList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportCompList.Click
      If SaveComputerDialog.ShowDialog() = DialogResult.OK Then
         Me.Cursor = Cursors.WaitCursor
         If SaveCompList(SaveComputerDialog.FileName) Then
            MessageBoxes.ShowInfo("Exported computer list as " & SaveComputerDialog.FileName & "!", "File exported successfully.")
         End If
         Me.Cursor = Cursors.Default
      End If
   End Sub

   Private Sub mnuFileExportCompList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExportCompList.Click
      mnuExportCompList.PerformClick()
   End Sub

   ''' <summary>
   ''' Writes one name per line, the layout that mnuImportCompTxt_Click reads back. It returns True
   ''' unless an exception occurs, and in that case the error has already been shown. The writer is
   ''' closed in Finally on both paths.
   ''' </summary>
   Private Function SaveCompList(ByVal filename As String) As Boolean
      Dim writer As StreamWriter = Nothing
      Dim success As Boolean = True
      Try
         writer = New StreamWriter(filename)
         Dim compname As String
         For Each compname In ComputerList.Items
            writer.WriteLine(compname)
         Next
         writer.Flush()
      Catch ex As Exception
         MessageBoxes.ShowError("Unable to export computer list to " & filename & "!" & vbCrLf & vbCrLf & ex.Message, "Error Saving")
         success = False
      Finally
         If Not writer Is Nothing Then
            writer.Close()
         End If
      End Try
      Return success
   End Function

   ''' <summary>
   ''' Each export entry is enabled only when its list has at least one item.
   ''' </summary>
   Private Sub mnuFileExport_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExport.Popup
      mnuFileExportCompList.Enabled = ComputerList.Items.Count > 0
      mnuFileExportRegActions.Enabled = RegActionList.Items.Count > 0
   End Sub

   ''' <summary>
   ''' AndAlso means the file is written only after the dialog returns OK, and the success message
   ''' needs both the OK and a True result from SaveRegActions.
   ''' </summary>
   Private Sub mnuExportRegActions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportRegActions.Click
      If SaveRegActionFileDialog.ShowDialog() = DialogResult.OK AndAlso SaveRegActions(SaveRegActionFileDialog.FileName) Then
         MessageBoxes.ShowInfo("Successfully exported registry actions to " & SaveRegActionFileDialog.FileName & "!", "Export successful")
      End If
   End Sub

   Private Sub mnuFileExportRegActions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExportRegActions.Click
      mnuExportRegActions.PerformClick()
   End Sub

   ''' <summary>
   ''' FileMode.Create overwrites an existing file. The actions are copied into a new ArrayList
   ''' because DeserializeRegActions casts the root object to ArrayList. No selector is set here, so
   ''' the type check applies only when reading. The stream is closed in Finally, and the result is
   ''' False after any exception.
   ''' </summary>
   Private Function SaveRegActions(ByVal filename As String) As Boolean
      Dim fs As FileStream = Nothing
      Dim success As Boolean = True
      Try
         fs = New FileStream(filename, FileMode.Create)
         Dim actions As ArrayList
         Dim formatter As SoapFormatter = New SoapFormatter
         actions = New ArrayList
         Dim rka As RegKeyAction
         For Each rka In RegActionList.Items
            actions.Add(rka)
         Next
         formatter.Serialize(fs, actions)
      Catch ex As Exception
         MessageBoxes.ShowError("Unable to export registry actions to " & filename & "!" & vbCrLf & vbCrLf & ex.Message, "Error saving registry actions")
         success = False
      Finally
         If Not fs Is Nothing Then
            fs.Close()
         End If
      End Try
      Return success
   End Function

   ''' <summary>
   ''' Lets an action file hold only the types that exported actions are made of. The formatter
   ''' asks for each type before it builds an object of it, so any other type stops the import.
   ''' </summary>
   Private Class RegActionsSelector
      Inherits SurrogateSelector

      ''' <summary>
      ''' Array.IndexOf needs an exact type match. A type merely derived from a listed one, or any
      ''' unlisted type such as Long or Hashtable, gets -1 and throws a SerializationException that
      ''' ends Deserialize. Listed types go on to the base lookup unchanged.
      ''' </summary>
      Public Overrides Function GetSurrogate(ByVal type As Type, ByVal context As StreamingContext, ByRef selector As ISurrogateSelector) As ISerializationSurrogate
         If Array.IndexOf(New Type() {GetType(ArrayList), GetType(Object()), GetType(RegKeyAction), GetType(RegActionType), GetType(RegHive), GetType(RegValType), GetType(String), GetType(String()), GetType(Byte()), GetType(Integer), GetType(Boolean)}, type) < 0 Then
            Throw New SerializationException("The file holds " & type.FullName & ", which is not part of a registry action.")
         End If
         Return MyBase.GetSurrogate(type, context, selector)
      End Function
   End Class

End Class

Imports Microsoft.Win32

''' <summary>
''' GO and its results. Mono cannot open a remote registry, so every computer fails
''' to connect; ReadKey, WriteKey and DeleteKey are run on the local Mono registry instead.
''' </summary>
<Collection("Display")>
Public Class ExecuteTests

    ''' <summary>
    ''' Six computers against the unregistered limit of five: PC1 to PC5 are tried and each fails to
    ''' connect, PC6 is never reached, and the limit box and note end the run.
    ''' </summary>
    <Fact>
    Public Sub GoStopsBeforeTheSixthComputerWhileUnregistered()
        Dim main As RegMasterForm = OpenMain()
        For i As Integer = 1 To 6
            main.ComputerList.Items.Add("PC" & i)
        Next
        main.RegActionList.Items.Add(New RegKeyAction(RegActionType.WRITE, RegHive.HKLM, "Software\RMTest"))
        ' The items were added straight to the lists, so the readiness check is run by hand before
        ' GO is clicked.
        CallPrivate(main, "CheckReady")
        Using watcher As New DialogWatcher(Sub(f)
                                               ' The execute dialog is left to run on its own, and
                                               ' every other box is answered Yes.
                                               If Not TypeOf f Is RMExecuteDlg Then DialogWatcher.Answer(f, DialogResult.Yes)
                                           End Sub)
            main.btnGo.PerformClick()
            ' The WRITE action raises the modify warning before the run starts.
            Assert.Equal(New String() {"WARNING: Action(s) will modify registry keys", "Processing Registry Actions...", "UNREGISTERED version limit reached"}, watcher.Seen.ToArray())
        End Using
        Dim results As String = main.ResultsText.Text
        For i As Integer = 1 To 5
            Assert.Contains("Connecting to PC" & i & "...FAILED (The method or operation is not implemented.)", results)
        Next
        Assert.DoesNotContain("PC6", results)
        Assert.Contains("limited to performing registry actions for up to  5 computers only.", results)
        main.Close()
    End Sub

    ''' <summary>
    ''' The dialog is built directly with two computers and one READ action, and ExecuteActions is
    ''' called on the test thread after cancelling.
    ''' </summary>
    <Fact>
    Public Sub CancelStopsAfterTheCurrentComputer()
        Dim computers As New ListBox
        computers.Items.AddRange(New Object() {"PC1", "PC2"})
        Dim actions As New ListBox
        actions.Items.Add(New RegKeyAction(RegActionType.READ, RegHive.HKLM, "Software"))
        Dim dlg As New RMExecuteDlg(computers, actions)
        ' The dialog updates its controls through its window, which the program has open by then.
        Dim handle As IntPtr = dlg.Handle
        Using New DialogWatcher(Sub(f) DialogWatcher.Answer(f, DialogResult.Yes))
            ' Cancelling asks for confirmation, and once it is answered Yes the button is
            ' disabled.
            CallPrivate(dlg, "btnCancel_Click", dlg.btnCancel, EventArgs.Empty)
        End Using
        Assert.False(dlg.btnCancel.Enabled)
        ' PC1 is still processed, then the run stops before PC2 and the cancel note is the last
        ' line of Results.
        CallPrivate(dlg, "ExecuteActions")
        Assert.Contains("PC1", dlg.Results)
        Assert.DoesNotContain("PC2", dlg.Results)
        Assert.EndsWith("Process cancelled by user" & vbNewLine, dlg.Results)
    End Sub

    ''' <summary>
    ''' Thread ids are recorded for each progress label change and for the close, and exactly two
    ''' entries, both from the test thread, are expected.
    ''' </summary>
    <Fact>
    Public Sub ProgressIsShownAndTheDialogClosedOnTheWindowsThread()
        Dim computers As New ListBox
        computers.Items.Add("PC1")
        Dim actions As New ListBox
        actions.Items.Add(New RegKeyAction(RegActionType.READ, RegHive.HKLM, "Software"))
        Dim dlg As New RMExecuteDlg(computers, actions)
        Dim threads As New List(Of Integer)
        AddHandler dlg.lblProgress.TextChanged, Sub() threads.Add(Threading.Thread.CurrentThread.ManagedThreadId)
        AddHandler dlg.FormClosed, Sub() threads.Add(Threading.Thread.CurrentThread.ManagedThreadId)
        dlg.ShowDialog()
        Assert.Equal(Enumerable.Repeat(Threading.Thread.CurrentThread.ManagedThreadId, 2), threads)
        Assert.Contains("Connecting to PC1...FAILED", dlg.Results)
    End Sub

    ''' <summary>
    ''' WriteKey takes the value type from the data: string, byte array, string array or integer. An
    ''' empty name writes the default value, and Nothing gives a key with no values.
    ''' </summary>
    <Fact>
    Public Sub WriteReadAndDeleteWorkOnRegistryKeys()
        UseTempRegistry()
        Dim dlg As New RMExecuteDlg(New ListBox, New ListBox)
        Dim handle As IntPtr = dlg.Handle
        Dim root As RegistryKey = Registry.LocalMachine
        CallPrivate(dlg, "WriteKey", root, "Software\RMTest\Sub", "Name", "text")
        CallPrivate(dlg, "WriteKey", root, "Software\RMTest\Sub", "", "main")
        CallPrivate(dlg, "WriteKey", root, "Software\RMTest\Sub", "Bin", New Byte() {&HA, &HFF})
        CallPrivate(dlg, "WriteKey", root, "Software\RMTest\Sub", "List", New String() {"a", "b"})
        CallPrivate(dlg, "WriteKey", root, "Software\RMTest\Sub", "Count", 42)
        CallPrivate(dlg, "WriteKey", root, "Software\RMTest\Sub\Leaf", "", Nothing)
        Assert.Empty(root.OpenSubKey("Software\RMTest\Sub\Leaf").GetValueNames())

        ' True with an empty name lists the key and every subkey below it, while False with Name
        ' reads just that value; at depth 2, value lines are expected after three tabs.
        CallPrivate(dlg, "ReadKey", root.OpenSubKey("Software\RMTest"), True, "", 2)
        CallPrivate(dlg, "ReadKey", root.OpenSubKey("Software\RMTest\Sub"), False, "Name", 2)
        Dim results As String = dlg.Results
        ' Key paths are compared lowercased, so the case the registry returns does not matter.
        Assert.Contains("\rmtest\sub" & vbNewLine, results.ToLower())
        Assert.Contains("\rmtest\sub\leaf" & vbNewLine, results.ToLower())
        Assert.Contains(vbTab & vbTab & vbTab & "Name = text" & vbNewLine, results)
        Assert.Contains("(default) = main", results)
        Assert.Contains("Bin = BINARY (hex): 0A FF", results)
        ' Each MULTI_SZ item is expected to be followed by a semicolon and a space, the last one
        ' too.
        Assert.Contains("List = MULTI_SZ: a; b; ", results)
        Assert.Contains("Count = 42", results)
        Assert.Contains(vbTab & vbTab & vbTab & "Name: text" & vbNewLine, results)

        Dim subKey As RegistryKey = root.OpenSubKey("Software\RMTest\Sub", True)
        ' With a value name, only that value is removed and the key stays.
        CallPrivate(dlg, "DeleteKey", root, "Software\RMTest\Sub", subKey, False, "Name")
        Assert.Null(subKey.GetValue("Name"))
        ' A key with subkeys goes only with its subkeys, and a missing key is an error.
        Assert.ThrowsAny(Of Exception)(Function() CallPrivate(dlg, "DeleteKey", root, "Software\RMTest\Sub", subKey, False, ""))
        CallPrivate(dlg, "DeleteKey", root, "Software\RMTest\Sub\Leaf", Nothing, False, "")
        Assert.Null(root.OpenSubKey("Software\RMTest\Sub\Leaf"))
        Assert.ThrowsAny(Of Exception)(Function() CallPrivate(dlg, "DeleteKey", root, "Software\RMTest\Sub\Leaf", Nothing, False, ""))
        ' Leaf is recreated so the final delete removes a key that has nested subkeys.
        CallPrivate(dlg, "WriteKey", root, "Software\RMTest\Sub\Leaf", "", Nothing)
        ' True deletes the key with all its subkeys, and the value name passed is not used.
        CallPrivate(dlg, "DeleteKey", root, "Software\RMTest", Nothing, True, "Ignored")
        Assert.Null(root.OpenSubKey("Software\RMTest"))
    End Sub

    <Fact>
    Public Sub ResultsAreSavedWithWindowsLineEndsAndCleared()
        Dim file As String = NewTempFile(".txt")
        Dim main As RegMasterForm = OpenMain()
        ' The text has a bare line feed, and the saved file is expected to hold CR LF in its place
        ' with no trailing line end.
        main.ResultsText.Text = "one" & vbLf & "two"
        Using watcher As New DialogWatcher(Sub(f) AnswerWithFile(f, file))
            main.mnuFileSaveResultsAs.PerformClick()
            main.mnuFileClearResults.PerformClick()
            Assert.Equal(New String() {"Save Results As...", "Results saved successfully.", "Clear Results"}, watcher.Seen.ToArray())
        End Using
        Assert.Equal("one" & vbCrLf & "two", IO.File.ReadAllText(file))
        Assert.Equal("", main.ResultsText.Text)
        main.Close()
    End Sub

End Class

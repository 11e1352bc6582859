''' <summary>
''' Registry actions added, edited, deleted, exported and imported (.rga), with
''' RegKeyForm's data checks and RegKeyAction's text.
''' </summary>
<Collection("Display")>
Public Class RegActionTests

    ''' <summary>
    ''' Each item's ToString is the text the list shows, so tests compare what the user sees.
    ''' </summary>
    Private Function Texts(ByVal main As RegMasterForm) As String()
        Return main.RegActionList.Items.Cast(Of Object)().Select(Function(a) a.ToString()).ToArray()
    End Function

    <Fact>
    Public Sub AddButtonAddsTheActionFilledIn()
        Dim main As RegMasterForm = OpenMain()
        ' The handler runs on the form's own message queue once it is open; btnAddKey's click
        ' stays blocked in the modal form until OK closes it.
        Using New DialogWatcher(Sub(f)
                                    Dim keyForm As RegKeyForm = CType(f, RegKeyForm)
                                    ' The combos are set from enum values, so each combo's item
                                    ' order must follow its enum's order.
                                    keyForm.actionCombo.SelectedIndex = RegActionType.WRITE
                                    keyForm.hiveCombo.SelectedIndex = RegHive.HKU
                                    keyForm.editRegKey.Text = "Software\Test"
                                    keyForm.editValueName.Text = "Count"
                                    keyForm.valueTypeCombo.SelectedIndex = RegValType.REG_DWORD
                                    keyForm.editData.Text = "42"
                                    keyForm.btnOK.PerformClick()
                                End Sub)
            main.btnAddKey.PerformClick()
        End Using
        ' The listed text holds the action, the short hive name, the key path, the value name, a
        ' type tag and the data.
        Assert.Equal(New String() {"Write HKU\Software\Test\Count=DWORD:42"}, Texts(main))
        ' The DWORD text "42" is kept as the number 42, not as the string.
        Assert.Equal(42, CType(main.RegActionList.Items(0), RegKeyAction).Data)
        main.Close()
    End Sub

    <Fact>
    Public Sub DataChecksRefuseBadHexAndLargeNumbersAndSplitMultiLineText()
        Dim keyForm As New RegKeyForm
        ' One session of the form: each bad entry must raise an "Invalid data" box and leave the
        ' form open, and only the last, valid entry closes it.
        Using watcher As New DialogWatcher(Sub(f)
                                               If TypeOf f Is RegKeyForm Then
                                                   keyForm.actionCombo.SelectedIndex = RegActionType.WRITE
                                                   keyForm.editRegKey.Text = "Software\Test"
                                                   keyForm.editValueName.Text = "Value"
                                                   keyForm.valueTypeCombo.SelectedIndex = RegValType.REG_BINARY
                                                   ' "GG" is not a hex byte.
                                                   keyForm.editData.Text = "00 GG"
                                                   keyForm.btnOK.PerformClick()
                                                   ' "1FF" is 511, which does not fit in one byte.
                                                   keyForm.editData.Text = "00 1FF"
                                                   keyForm.btnOK.PerformClick()
                                                   keyForm.valueTypeCombo.SelectedIndex = RegValType.REG_DWORD
                                                   ' 2147483648 is one more than Int32.MaxValue, so the
                                                   ' DWORD check refuses it.
                                                   keyForm.editData.Text = "2147483648"
                                                   keyForm.btnOK.PerformClick()
                                                   keyForm.valueTypeCombo.SelectedIndex = RegValType.REG_MULTI_SZ
                                                   ' CRLF-separated text becomes one string per line.
                                                   keyForm.editData.Text = "one" & vbCrLf & "two"
                                                   keyForm.btnOK.PerformClick()
                                               Else
                                                   ' The error boxes are answered OK; this ends the
                                                   ' nested modal loop, so the handler's next line can
                                                   ' run.
                                                   DialogWatcher.Answer(f, DialogResult.OK)
                                               End If
                                           End Sub)
            Assert.Equal(DialogResult.OK, keyForm.ShowDialog())
            ' Captions in order: the form itself, then one error box for each of the three refused
            ' entries.
            Assert.Equal(New String() {"Registry Key Action", "Invalid data", "Invalid data", "Invalid data"}, watcher.Seen.ToArray())
        End Using
        Assert.Equal(New String() {"one", "two"}, keyForm.GetRegKeyAction().Data)
        ' A Return typed into Mono's TextBox leaves a bare LF.
        keyForm = New RegKeyForm
        Using New DialogWatcher(Sub(f)
                                    keyForm.actionCombo.SelectedIndex = RegActionType.WRITE
                                    keyForm.editRegKey.Text = "Software\Test"
                                    keyForm.valueTypeCombo.SelectedIndex = RegValType.REG_MULTI_SZ
                                    ' A bare LF must split into lines the same way CRLF does.
                                    keyForm.editData.Text = "one" & vbLf & "two"
                                    keyForm.btnOK.PerformClick()
                                End Sub)
            Assert.Equal(DialogResult.OK, keyForm.ShowDialog())
        End Using
        Assert.Equal(New String() {"one", "two"}, keyForm.GetRegKeyAction().Data)
    End Sub

    ''' <summary>
    ''' Opens the selected action in RegKeyForm with Enter and presses OK without changing it.
    ''' </summary>
    Private Function EditUnchanged(ByVal main As RegMasterForm, ByVal rka As RegKeyAction) As String()
        ' shown stays Nothing if no form opens, so a caller that indexes the result fails instead
        ' of passing.
        Dim shown As String() = Nothing
        main.RegActionList.Items.Add(rka)
        ' The Enter handler opens the selected item, so the added action is selected first.
        main.RegActionList.SelectedItem = rka
        Using New DialogWatcher(Sub(f)
                                    Dim keyForm As RegKeyForm = CType(f, RegKeyForm)
                                    ' Captured before OK, as the form displays it: the hive combo
                                    ' shows the long name, such as HKEY_USERS, and the last field
                                    ' is the subkeys box as "True" or "False".
                                    shown = New String() {keyForm.actionCombo.Text, keyForm.hiveCombo.Text, keyForm.editRegKey.Text, keyForm.editValueName.Text, keyForm.valueTypeCombo.Text, keyForm.editData.Text, keyForm.chkIncludeSubkeys.Checked.ToString()}
                                    keyForm.btnOK.PerformClick()
                                End Sub)
            ' The KeyDown handler is private, so it is called through reflection with an Enter key
            ' event.
            CallPrivate(main, "RegActionList_KeyDown", main.RegActionList, New KeyEventArgs(Keys.Enter))
        End Using
        Return shown
    End Function

    <Fact>
    Public Sub EditShowsTheActionAndGivesItBackWhole()
        Dim main As RegMasterForm = OpenMain()
        Dim shown As String() = EditUnchanged(main, New RegKeyAction(RegActionType.WRITE, RegHive.HKU, "Software\X", "Bytes", RegValType.REG_BINARY, New Byte() {&HA, &HFF}))
        ' The bytes &HA and &HFF show as "0A FF": two uppercase hex digits each, separated by a
        ' space.
        Assert.Equal(New String() {"Write", "HKEY_USERS", "Software\X", "Bytes", "REG_BINARY", "0A FF", "False"}, shown)
        ' Empty binary or multi-string data is an empty array, so the action is listed and opens again.
        For Each valType As RegValType In New RegValType() {RegValType.REG_BINARY, RegValType.REG_MULTI_SZ}
            Dim keyForm As New RegKeyForm
            Using New DialogWatcher(Sub(f)
                                        ' The hive is left unset; the list text below shows HKLM,
                                        ' the form's default.
                                        keyForm.actionCombo.SelectedIndex = RegActionType.WRITE
                                        keyForm.editRegKey.Text = "Software\X"
                                        keyForm.editValueName.Text = "Empty"
                                        keyForm.valueTypeCombo.SelectedIndex = valType
                                        keyForm.btnOK.PerformClick()
                                    End Sub)
                keyForm.ShowDialog()
            End Using
            ' Index 5 is the data box: an empty array must come back as empty text.
            Assert.Equal("", EditUnchanged(main, keyForm.GetRegKeyAction())(5))
        Next
        ' Editing without changes leaves one entry per action, and empty arrays are listed as a
        ' type tag with nothing after the colon.
        Assert.Equal(New String() {"Write HKU\Software\X\Bytes=BIN:0A FF", "Write HKLM\Software\X\Empty=BIN:", "Write HKLM\Software\X\Empty=MULTI_SZ:"}, Texts(main))
        main.Close()
    End Sub

    <Fact>
    Public Sub EditKeepsMultiStringsAndSubkeys()
        Dim main As RegMasterForm = OpenMain()
        EditUnchanged(main, New RegKeyAction(RegActionType.WRITE, RegHive.HKLM, "Software\X", "List", RegValType.REG_MULTI_SZ, New String() {"a", "b"}))
        ' A Delete with no data and the subkeys flag set must bring the checkbox back checked.
        Dim shown As String() = EditUnchanged(main, New RegKeyAction(RegActionType.DELETE, RegHive.HKCR, "Old", "", RegValType.REG_SZ, Nothing, True))
        Assert.Equal("True", shown(6))
        ' Each string in a multi-string value is followed by a space, which gives the trailing
        ' space in "a b ".
        Assert.Equal(New String() {"Write HKLM\Software\X\List=MULTI_SZ:a b ", "Delete HKCR\Old [+SUBKEYS]"}, Texts(main))
        ' After the edit, Data is still a String array, not a joined string.
        Assert.Equal(New String() {"a", "b"}, CType(main.RegActionList.Items(0), RegKeyAction).Data)
        main.Close()
    End Sub

    <Fact>
    Public Sub DeleteKeyAndClearAllRemoveActions()
        Dim main As RegMasterForm = OpenMain()
        main.RegActionList.Items.Add(New RegKeyAction(RegActionType.READ, RegHive.HKLM, "A"))
        main.RegActionList.Items.Add(New RegKeyAction(RegActionType.READ, RegHive.HKLM, "B"))
        main.RegActionList.Items.Add(New RegKeyAction(RegActionType.READ, RegHive.HKLM, "C"))
        ' Yes answers both the delete confirmation and the clear confirmation.
        Using New DialogWatcher(Sub(f) DialogWatcher.Answer(f, DialogResult.Yes))
            ' Index 1 is "B", the middle item, so A and C remain.
            main.RegActionList.SelectedIndex = 1
            CallPrivate(main, "RegActionList_KeyDown", main.RegActionList, New KeyEventArgs(Keys.Delete))
            Assert.Equal(New String() {"Read HKLM\A", "Read HKLM\C"}, Texts(main))
            main.mnuEditRegistryClear.PerformClick()
        End Using
        Assert.Empty(Texts(main))
        main.Close()
    End Sub

    <Fact>
    Public Sub ExportedActionsImportBackTheSame()
        ' Export and import use the same file, so import reads exactly what export wrote.
        Dim file As String = NewTempFile(".rga")
        Dim main As RegMasterForm = OpenMain()
        main.RegActionList.Items.Add(New RegKeyAction(RegActionType.WRITE, RegHive.HKLM, "Software\T", "Bin", RegValType.REG_BINARY, New Byte() {1, 2}))
        main.RegActionList.Items.Add(New RegKeyAction(RegActionType.WRITE, RegHive.HKLM, "Software\T", "List", RegValType.REG_MULTI_SZ, New String() {"x", "y"}))
        ' An empty value name writes the key's default value.
        main.RegActionList.Items.Add(New RegKeyAction(RegActionType.WRITE, RegHive.HKU, "Software\T", "", RegValType.REG_DWORD, 7))
        main.RegActionList.Items.Add(New RegKeyAction(RegActionType.READ, RegHive.HKCR, "T", "", RegValType.REG_SZ, Nothing, True))
        Dim exported As String() = Texts(main)
        ' The watcher fills in the save dialog first, then the open dialog, with the same path,
        ' and answers Yes to any other window.
        Using New DialogWatcher(Sub(f) AnswerWithFile(f, file))
            main.mnuFileExportRegActions.PerformClick()
            main.RegOpenFileDialog.FilterIndex = 1
            main.mnuImportRegAction.PerformClick()
        End Using
        ' The list holds the four exported actions once, not eight, so import replaces the list
        ' instead of adding to it.
        Assert.Equal(exported, Texts(main))
        main.Close()
    End Sub

    <Fact>
    Public Sub BrokenActionFileIsReported()
        ' Plain text that cannot be read back as a saved list of actions.
        Dim broken As String = NewTempFile(".rga", "not a list of actions")
        ' A file that holds another type besides actions is refused before any object is built.
        Dim mixed As String = NewTempFile(".rga")
        ' SoapFormatter writes a well-formed file; only the Version entry next to the action makes
        ' it unacceptable.
        Using fs As IO.FileStream = IO.File.Create(mixed)
            Dim formatter As New Runtime.Serialization.Formatters.Soap.SoapFormatter
            formatter.Serialize(fs, New ArrayList From {New RegKeyAction(RegActionType.READ, RegHive.HKLM, "K"), New Version(1, 2)})
        End Using
        Dim main As RegMasterForm = OpenMain()
        For Each file As String In New String() {broken, mixed}
            Using watcher As New DialogWatcher(Sub(f) AnswerWithFile(f, file))
                main.RegOpenFileDialog.FilterIndex = 1
                main.btnImportKey.PerformClick()
                ' The last window must be the error box, which AnswerWithFile answers Yes.
                Assert.Equal("Error importing registry actions", watcher.Seen.Last())
            End Using
            ' No action is kept, not even the valid one stored in the mixed file.
            Assert.Empty(Texts(main))
        Next
        main.Close()
    End Sub

    <Fact>
    Public Sub ActionTextShowsEachActionAndType()
        Assert.Equal("Read HKCR\K\V", New RegKeyAction(RegActionType.READ, RegHive.HKCR, "K", "V").ToString())
        ' Delete lists the " [+SUBKEYS]" tag when the subkeys flag is set.
        Assert.Equal("Delete HKLM\K [+SUBKEYS]", New RegKeyAction(RegActionType.DELETE, RegHive.HKLM, "K", "", RegValType.REG_SZ, Nothing, True).ToString())
        ' This write, with the flag set, an empty name and no data, lists only the key and no tag.
        Assert.Equal("Write HKU\K", New RegKeyAction(RegActionType.WRITE, RegHive.HKU, "K", "", RegValType.REG_SZ, Nothing, True).ToString())
        ' An empty value name shows as "(default)", and a line break in string data becomes a
        ' space.
        Assert.Equal("Write HKLM\K\(default)=a b", New RegKeyAction(RegActionType.WRITE, RegHive.HKLM, "K", "", RegValType.REG_SZ, "a" & vbNewLine & "b").ToString())
        ' A DWORD of -1 is listed as a signed number.
        Assert.Equal("Write HKLM\K\V=DWORD:-1", New RegKeyAction(RegActionType.WRITE, RegHive.HKLM, "K", "V", RegValType.REG_DWORD, -1).ToString())
        Assert.Equal("Write HKLM\K\V=BIN:", New RegKeyAction(RegActionType.WRITE, RegHive.HKLM, "K", "V", RegValType.REG_BINARY, New Byte() {}).ToString())
        Assert.Equal("Write HKLM\K\V=MULTI_SZ:", New RegKeyAction(RegActionType.WRITE, RegHive.HKLM, "K", "V", RegValType.REG_MULTI_SZ, New String() {}).ToString())
    End Sub

End Class

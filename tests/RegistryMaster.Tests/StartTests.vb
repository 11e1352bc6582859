Imports Microsoft.Win32

''' <summary>
''' Start, registration, Help > Contents and About, and the key check under them. No key used
''' here verifies.
''' </summary>
<Collection("Display")>
Public Class StartTests

    <Fact>
    Public Sub StartAsksToRegisterAndShowsUnregistered()
        Dim main As RegMasterForm = OpenMain()
        ' The title carries the version and the unregistered marker whenever no valid key is
        ' stored.
        Assert.Equal("Registry Master 2.0.1 (UNREGISTERED: http://www.dalterel.example)", main.Text)
        main.Close()
    End Sub

    <Fact>
    Public Sub RegisterRefusesMissingInfoAndInvalidKeysAndSavesDemoUnregistered()
        Dim main As RegMasterForm = OpenMain()
        ' Set inside the handler: it shows whether the form stayed open after a key was refused.
        Dim stillOpen As Boolean
        Using watcher As New DialogWatcher(Sub(f)
                                               If TypeOf f Is RegistrationForm Then
                                                   Dim reg As RegistrationForm = CType(f, RegistrationForm)
                                                   ' An empty name must be refused with a "Missing
                                                   ' Info" box.
                                                   reg.editRegisteredTo.Text = ""
                                                   reg.btnOK.PerformClick()
                                                   ' Padded with spaces; the saved value below shows
                                                   ' that it is stored trimmed.
                                                   reg.editRegisteredTo.Text = " Test User "
                                                   ' The key has the right shape but fails the check,
                                                   ' which raises the box captioned exactly as asserted
                                                   ' below.
                                                   reg.editRegistrationKey.Text = "RM0000000000000000"
                                                   reg.btnOK.PerformClick()
                                                   stillOpen = reg.Visible
                                                   ' A padded "demo" is accepted, closes the form and
                                                   ' is stored trimmed, but the program still counts as
                                                   ' unregistered.
                                                   reg.editRegistrationKey.Text = " demo "
                                                   reg.btnOK.PerformClick()
                                               Else
                                                   DialogWatcher.Answer(f, DialogResult.OK)
                                               End If
                                           End Sub)
            main.mnuHelpRegister.PerformClick()
            ' Captions in order: the form, then one box for each of the two refusals.
            Assert.Equal(New String() {"Registration Information", "Missing Info", "Invalid registraton key"}, watcher.Seen.ToArray())
        End Using
        Assert.True(stillOpen)
        ' Read from the temporary registry that OpenMain set up, under HKLM\Software.
        Dim saved As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Dalterel\RegistryMaster")
        Assert.Equal("Test User", saved.GetValue("registeredto"))
        Assert.Equal("demo", saved.GetValue("registration"))
        ' IsRegistered is process-wide, which is one reason the test collection runs serially.
        Assert.False(RMConstants.IsRegistered)
        Assert.EndsWith("(UNREGISTERED: http://www.dalterel.example)", main.Text)
        main.Close()
    End Sub

    <Fact>
    Public Sub KeyCheckRefusesWrongLengthPrefixDigitsAndSums()
        Dim check As New CynoTor(RMConstants.GetAppStr(), RMConstants.GetKey1(), RMConstants.GetKey2())
        ' "RM" followed by 15 digits is one character short of the 18 that the other keys here
        ' use.
        Assert.False(check.VerifyKey("RM123456789012345"))
        ' "RM" followed by 17 digits is one character too long.
        Assert.False(check.VerifyKey("RM12345678901234567"))
        ' Letters in the digit groups are refused even when the length is right.
        Assert.False(check.VerifyKey("RM1234ABCD12341234"))
        ' The four groups add up to the key total, but the first two do not give key1.
        Assert.False(check.VerifyKey("RM5000499800000000"))
        ' Digits whose sums fit this checker, behind another prefix.
        Assert.False(New CynoTor("ZZ", 1000, 8998).VerifyKey("RM0500050044994499"))
        ' Too short, and it has no "RM" prefix.
        Assert.False(check.VerifyKey("DEMO"))
    End Sub

    <Fact>
    Public Sub BlockedKeysListIsAskedByIsBlockedKey()
        ' Reads the private static m_Keys array through reflection, so every entry in the list is
        ' tested.
        Dim keys() As String = CType(GetType(BlockedKeys).GetField("m_Keys", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), String())
        For Each key As String In keys
            Assert.True(RMConstants.IsBlockedKey(key))
        Next
        Assert.False(RMConstants.IsBlockedKey("DEMO"))
    End Sub

    <Fact>
    Public Sub AboutShowsNameVersionAndUnregistered()
        Dim main As RegMasterForm = OpenMain()
        Dim labels() As String = Nothing
        Using New DialogWatcher(Sub(f)
                                    Dim about As AboutDlg = CType(f, AboutDlg)
                                    ' The labels are read before OK closes the dialog.
                                    labels = New String() {about.lblApp.Text, about.lblVersion.Text, about.lblRegistered.Text}
                                    about.btnOK.PerformClick()
                                End Sub)
            main.mnuHelpAbout.PerformClick()
        End Using
        Assert.Equal(New String() {"Registry Master", "Version: 2.0.1", "UNREGISTERED"}, labels)
        main.Close()
    End Sub

    <Fact>
    Public Sub HelpContentsStartsTheViewerOnRmhelpChmBesideTheProgram()
        Dim main As RegMasterForm = OpenMain()
        Dim viewer As String = NewTempFile(".sh")
        Dim report As String = NewTempFile(".txt")
        ' The script writes its first argument and working directory to a .part file, then renames
        ' it, so the polling loop never reads a half-written report.
        IO.File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "printf '%s\n' ""$1"" ""$PWD"" > " & report & ".part && mv " & report & ".part " & report & vbLf)
        Process.Start("chmod", "+x " & viewer).WaitForExit()
        ' The test expects Help > Contents to start the viewer named by this variable.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        Using watcher As New DialogWatcher(Sub(f) DialogWatcher.Answer(f, DialogResult.OK))
            main.mnuHelpContents.PerformClick()
            Dim waited As Stopwatch = Stopwatch.StartNew()
            ' Polls for up to ten seconds, pumping messages so that any error box can still be
            ' seen and answered.
            Do Until IO.File.Exists(report) Or waited.Elapsed.TotalSeconds > 10
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Loop
            ' No message box appeared while the viewer was started.
            Assert.Empty(watcher.Seen)
        End Using
        ' Cleared so that later tests do not start the script.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Nothing)
        Dim lines() As String = IO.File.ReadAllLines(report)
        Assert.Equal("rmhelp.chm", lines(0))
        ' The working directory plus the argument must point to a real CHM file, whose first four
        ' bytes are "ITSF".
        Dim chm() As Byte = IO.File.ReadAllBytes(IO.Path.Combine(lines(1), lines(0)))
        Assert.Equal("ITSF", Text.Encoding.ASCII.GetString(chm, 0, 4))
        main.Close()
    End Sub

End Class

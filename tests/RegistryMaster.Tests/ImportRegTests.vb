Imports System.IO
Imports System.Text

''' <summary>
''' A .reg file imported as registry actions through the Import button's second filter.
''' </summary>
<Collection("Display")>
Public Class ImportRegTests

    ''' <summary>
    ''' The text is written in the given encoding, and FilterIndex 2 makes the Import button treat
    ''' the chosen file as .reg.
    ''' </summary>
    Private Function ImportThroughMain(ByVal regText As String, ByVal enc As Encoding) As RegMasterForm
        Dim file As String = NewTempFile(".reg")
        IO.File.WriteAllText(file, regText, enc)
        Dim main As RegMasterForm = OpenMain()
        main.RegOpenFileDialog.FilterIndex = 2
        Using New DialogWatcher(Sub(f) AnswerWithFile(f, file))
            main.btnImportKey.PerformClick()
        End Using
        Return main
    End Function

    ''' <summary>
    ''' Actions are compared by their ToString form, in list order.
    ''' </summary>
    Private Function ActionTexts(ByVal main As RegMasterForm) As String()
        Dim texts As New List(Of String)
        For Each rka As RegKeyAction In main.RegActionList.Items
            texts.Add(rka.ToString())
        Next
        Return texts.ToArray()
    End Function

    <Fact>
    Public Sub Version5FileGivesOneActionPerEntryAndReportsSkippedLines()
        ' Traced: the escapes \\ and \" undo to C:\Tools "x", dword 0000000a is 10, the Bytes line
        ' ending in a backslash joins the trimmed 2e, and the UTF-16 list 61 00 00 00 62 00 00 00
        ' 00 00 loses its trailing nulls and splits into a and b.
        Dim main As RegMasterForm = ImportThroughMain(String.Join(vbCrLf, New String() {
            "Windows Registry Editor Version 5.00",
            "",
            "[HKEY_LOCAL_MACHINE\Software\Test]",
            """Path""=""C:\\Tools \""x\""""",
            """Count""=dword:0000000a",
            """Bytes""=hex:00,af,\",
            "  2e",
            """List""=hex(7):61,00,00,00,62,00,00,00,00,00",
            "@=""main""",
            """Qword""=hex(b):01,00,00,00,00,00,00,00",
            """Old""=-",
            "",
            "[HKEY_USERS\.DEFAULT\Empty]",
            "",
            "[-HKEY_CLASSES_ROOT\Gone]",
            ""}), Encoding.Unicode)

        ' Test gets no bare key write because it has value actions; Empty has none and is written
        ' as a key alone when the next header arrives; the deleted key is marked with subkeys.
        Assert.Equal(New String() {
            "Write HKLM\Software\Test\Path=C:\Tools ""x""",
            "Write HKLM\Software\Test\Count=DWORD:10",
            "Write HKLM\Software\Test\Bytes=BIN:00 AF 2E",
            "Write HKLM\Software\Test\List=MULTI_SZ:a b ",
            "Write HKLM\Software\Test\(default)=main",
            "Delete HKLM\Software\Test\Old",
            "Write HKU\.DEFAULT\Empty",
            "Delete HKCR\Gone [+SUBKEYS]"}, ActionTexts(main))
        Dim results As String = main.ResultsText.Text
        Assert.Contains(".reg...", results)
        Assert.Contains("Skipped line 10 (value type not supported): ""Qword""=hex(b):", results)
        Assert.Contains("8 registry action(s) imported.", results)
        main.Close()
    End Sub

    <Fact>
    Public Sub Regedit4FileReadsAnsiStringsAndSkipsOtherHivesAndBrokenLines()
        ' REGEDIT4 switches hex(7) to ANSI, so 61,62,00,63,00,00 reads as ab and c; the
        ' HKEY_CURRENT_USER key is refused, which leaves its value with no key.
        Dim main As RegMasterForm = ImportThroughMain(String.Join(vbCrLf, New String() {
            "REGEDIT4",
            "[HKEY_CURRENT_USER\Software\Test]",
            """Mine""=""x""",
            "[HKEY_LOCAL_MACHINE\Software\Test]",
            """List""=hex(7):61,62,00,63,00,00",
            """Big""=dword:123456789",
            """Open""=""no end",
            "garbage"}), Encoding.Default)

        Assert.Equal(New String() {"Write HKLM\Software\Test\List=MULTI_SZ:ab c "}, ActionTexts(main))
        Dim results As String = main.ResultsText.Text
        Assert.Contains("Skipped line 2 (hive not supported)", results)
        Assert.Contains("Skipped line 3 (value outside a supported key)", results)
        ' Nine hex digits overflow the 32-bit conversion, and only the line number is matched, not
        ' the message.
        Assert.Contains("Skipped line 6 (", results)
        Assert.Contains("Skipped line 7 (no closing quote)", results)
        Assert.Contains("Skipped line 8 (not a key or value)", results)
        Assert.Contains("1 registry action(s) imported.", results)
        main.Close()
    End Sub

End Class

''' <summary>
''' The computer list: names typed by hand, imported from a text file and exported.
''' </summary>
<Collection("Display")>
Public Class ComputerListTests

    ''' <summary>
    ''' Types a name into the name box as a user would: the key press enables Add.
    ''' </summary>
    Private Sub TypeName(ByVal main As RegMasterForm, ByVal name As String)
        main.editComputer.Text = name
        ' Setting Text raises no key event, so the private KeyDown handler is called by hand.
        CallPrivate(main, "editComputer_KeyDown", main.editComputer, New KeyEventArgs(Keys.A))
    End Sub

    ''' <summary>
    ''' Returns the names in the list's own order, so assertions on it also check sorting.
    ''' </summary>
    Private Function Names(ByVal main As RegMasterForm) As String()
        Return main.ComputerList.Items.Cast(Of String)().ToArray()
    End Function

    ''' <summary>
    ''' Every box is answered Yes and recorded in watcher.Seen; the expected entries show that only
    ''' the duplicate, the removal and the clear raise a box.
    ''' </summary>
    <Fact>
    Public Sub NamesAreAddedWithoutSpacesOnceAndRemovedOrCleared()
        Dim main As RegMasterForm = OpenMain()
        Using watcher As New DialogWatcher(Sub(f) DialogWatcher.Answer(f, DialogResult.Yes))
            TypeName(main, "web 01")
            ' Enter adds the typed name just as the Add button does, and the space in web 01 is
            ' dropped.
            CallPrivate(main, "editComputer_KeyDown", main.editComputer, New KeyEventArgs(Keys.Enter))
            ' WEB01 differs from web01 only in case and is refused with the Computer Exists box,
            ' so the list keeps the lowercase name.
            TypeName(main, "WEB01")
            main.btnAddComputer.PerformClick()
            TypeName(main, "db01")
            main.btnAddComputer.PerformClick()
            Assert.Equal(New String() {"db01", "web01"}, Names(main))

            CallPrivate(main, "ComputerList_KeyUp", main.ComputerList, New KeyEventArgs(Keys.Control Or Keys.A))
            Assert.Equal(2, main.ComputerList.SelectedItems.Count)
            main.ComputerList.ClearSelected()
            main.ComputerList.SelectedItem = "db01"
            ' Delete removes only the selected db01 once its confirmation is answered Yes.
            CallPrivate(main, "ComputerList_KeyUp", main.ComputerList, New KeyEventArgs(Keys.Delete))
            Assert.Equal(New String() {"web01"}, Names(main))
            main.mnuComputerClear.PerformClick()
            Assert.Empty(Names(main))
            Assert.Equal(New String() {"Computer Exists", "Remove selected computer(s)", "Clear Computer List"}, watcher.Seen.ToArray())
        End Using
        main.Close()
    End Sub

    <Fact>
    Public Sub TextFileImportSkipsBlankLinesAndDropsQuotesAndSpaces()
        ' Lines alpha, blank, quoted beta with padding, gamma delta and a final blank are expected
        ' to give exactly alpha, beta and gammadelta.
        Dim file As String = NewTempFile(".txt", String.Join(vbCrLf, New String() {"alpha", "", "  ""beta""  ", "gamma delta", ""}))
        Dim main As RegMasterForm = OpenMain()
        Using New DialogWatcher(Sub(f) AnswerWithFile(f, file))
            main.mnuImportCompTxt.PerformClick()
        End Using
        Assert.Equal(New String() {"alpha", "beta", "gammadelta"}, Names(main))
        main.Close()
    End Sub

    <Fact>
    Public Sub ExportWritesOneNamePerLine()
        Dim file As String = NewTempFile(".txt")
        Dim main As RegMasterForm = OpenMain()
        ' The names are added in reverse order, and the exported file is expected to list pc1 then
        ' pc2.
        main.ComputerList.Items.AddRange(New Object() {"pc2", "pc1"})
        Using watcher As New DialogWatcher(Sub(f) AnswerWithFile(f, file))
            main.mnuFileExportCompList.PerformClick()
            Assert.Equal("File exported successfully.", watcher.Seen.Last())
        End Using
        Assert.Equal(New String() {"pc1", "pc2"}, IO.File.ReadAllLines(file))
        main.Close()
    End Sub

End Class

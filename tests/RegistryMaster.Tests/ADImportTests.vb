''' <summary>
''' Computers picked from Active Directory, here the slapd stand-in of stubs/ad, which must be
''' running.
''' </summary>
<Collection("Display")>
Public Class ADImportTests

    ''' <summary>
    ''' The directory tree is read and driven from inside the watcher callback while the import
    ''' dialog is open, and the lists it fills are checked only after the menu click returns.
    ''' </summary>
    <Fact>
    Public Sub DirectoryTreeListsUnitComputersAndAddsThemOnce()
        Dim main As RegMasterForm = OpenMain()
        Dim root As String = Nothing
        Dim units As New List(Of String)
        Dim salesUnits As New List(Of String)
        Dim salesComputers As New List(Of String)
        Using New DialogWatcher(Sub(f)
                                    Dim dlg As ADComputerImportForm = CType(f, ADComputerImportForm)
                                    Dim rootNode As TreeNode = dlg.ADTree.Nodes(0)
                                    root = rootNode.Text
                                    For Each node As TreeNode In rootNode.Nodes
                                        units.Add(node.Text.ToUpper())
                                    Next
                                    ' Single throws unless exactly one top-level unit reads
                                    ' OU=SALES, ignoring case.
                                    Dim sales As TreeNode = rootNode.Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text.ToUpper() = "OU=SALES")
                                    For Each node As TreeNode In sales.Nodes
                                        salesUnits.Add(node.Text.ToUpper())
                                    Next
                                    ' Selecting the unit fills ComputerList, which is read right
                                    ' after for the sales computers.
                                    dlg.ADTree.SelectedNode = sales
                                    salesComputers.AddRange(dlg.ComputerList.Items.Cast(Of String)())
                                    ' Ctrl+A goes through the dialog's private key handler, so
                                    ' both computers are selected before Add.
                                    CallPrivate(dlg, "ComputerList_KeyDown", dlg.ComputerList, New KeyEventArgs(Keys.Control Or Keys.A))
                                    dlg.btnAdd.PerformClick()
                                    ' The second Add offers the same two names again, yet the main
                                    ' list is still expected to hold each name once.
                                    dlg.btnAdd.PerformClick()
                                    dlg.Close()
                                End Sub)
            main.mnuFileImportFromAD.PerformClick()
        End Using

        Assert.Equal("DC=corp,DC=example", root)
        ' Names are uppercased and sorted, so neither letter case nor tree order affects the
        ' comparison.
        Assert.Equal(New String() {"CN=COMPUTERS", "OU=SALES", "OU=SERVERS"}, units.OrderBy(Function(u) u).ToArray())
        Assert.Equal(New String() {"OU=EAST"}, salesUnits.ToArray())
        Assert.Equal(New String() {"SALES-PC1", "SALES-PC2"}, salesComputers.ToArray())
        Assert.Equal(New String() {"SALES-PC1", "SALES-PC2"}, main.ComputerList.Items.Cast(Of String)().ToArray())
        main.Close()
    End Sub

End Class

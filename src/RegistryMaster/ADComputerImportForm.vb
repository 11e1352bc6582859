' Lets the user browse Active Directory containers and organizational units in a tree and copy
' computer names into a list box supplied by the caller. Loading the form connects through an
' ADToolBox and fills the root and two levels below it. Expanding a node loads the children of its
' children, so expand markers already show when a node opens. Selecting a node fills ComputerList
' with the computers directly under it, and Add copies the selected names into the caller's list,
' skipping names already there. Closing the form disconnects the ADToolBox.
Imports System.DirectoryServices
Imports System.Text

Partial Public Class ADComputerImportForm
    Inherits System.Windows.Forms.Form

    Private rootTreeNode As ADTreeNode
    Private ADTool As New ADToolBox
    ''' <summary>
    ''' The caller's list box that Add writes into; only the second constructor sets it.
    ''' </summary>
    Private complist As ListBox

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' The same ListBox object is kept, so names added here appear in the caller's list.
    ''' </summary>
    Public Sub New(ByRef lb_complist As ListBox)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        complist = lb_complist

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub ADComputerImportForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' ADTool is Nothing after a failed connection in PopulateTree, hence the check.
        If Not ADTool Is Nothing Then ADTool.Disconnect()
    End Sub

    Private Sub ADComputerImportForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call PopulateTree()
    End Sub

    ''' <summary>
    ''' Connects, makes the root node from the domain's distinguished name and loads two levels
    ''' below it. On any failure it reports the error, drops ADTool and empties the tree, leaving
    ''' nothing to browse.
    ''' </summary>
    Private Sub PopulateTree()
        Me.Cursor = Cursors.WaitCursor
        Try
            ADTool.Connect()
            rootTreeNode = New ADTreeNode(ADTool.GetRootDirectoryEntry, ADTool.GetRootDN)
            ADTree.Nodes.Add(rootTreeNode)
            Call GetChildren(rootTreeNode)
            ADTree.SelectedNode = rootTreeNode
            rootTreeNode.Expand()
        Catch ex As Exception
            MessageBoxes.ShowError("Unable to connect to Active Directory", "Error")
            ADTool.Disconnect()
            ADTool = Nothing
            ADTree.Nodes.Clear()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Adds node's direct containers and OUs. With count 1 it also recurses once into each new
    ''' child with count 0, so two levels load: a root with three OUs, each holding two sub-OUs,
    ''' gets 3 children and 6 grandchildren.
    ''' </summary>
    Private Sub GetChildren(ByRef node As ADTreeNode, Optional ByVal count As Short = 1)
        Dim newnode As ADTreeNode
        Dim children As New ArrayList
        ADTool.GetChildren(node, children)
        For Each newnode In children
            node.Nodes.Add(newnode)
            If count > 0 Then GetChildren(newnode, 0)
        Next newnode
    End Sub

    ''' <summary>
    ''' Walks from the selected node up to the root, joining texts with commas. Children carry their
    ''' relative name and the root carries its full distinguished name, so selecting OU=A under root
    ''' DC=x,DC=y returns OU=A,DC=x,DC=y. With no selection it returns an empty string.
    ''' </summary>
    Public Function GetSelection() As String
        Dim node As TreeNode = ADTree.SelectedNode
        Dim sb As New StringBuilder

        While Not IsNothing(node)
            sb.Append(node.Text)
            If Not IsNothing(node.Parent) Then sb.Append(",")
            node = node.Parent
        End While
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Runs before a node expands and loads children for each child that has none yet, so the
    ''' opened node's grandchildren are present.
    ''' </summary>
    Private Sub PreloadChildren(ByRef mynode As ADTreeNode)
        Me.Cursor = Cursors.WaitCursor

        For Each tmpnode As ADTreeNode In mynode.Nodes
            If tmpnode.Nodes.Count = 0 Then GetChildren(tmpnode, 0)
        Next
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ADTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ADTree.AfterSelect
        Call GetComputerNames(e.Node)
    End Sub

    ''' <summary>
    ''' Replaces ComputerList with the cn values of computers one level below node. If the search
    ''' throws, the exception message is shown and the list is left as it was, because Clear runs
    ''' only after the search succeeds.
    ''' </summary>
    Private Sub GetComputerNames(ByRef node As ADTreeNode)
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim listClients As New ArrayList
            ADTool.GetComputers(node, listClients)
            ComputerList.Items.Clear()
            Dim strComputer As String
            For Each strComputer In listClients
                ComputerList.Items.Add(strComputer)
            Next
        Catch ex As Exception
            MessageBoxes.ShowError("An error occurred while obtaining computer names for " & node.Text & vbCrLf & _
            "Make sure the object hasn't been moved or deleted." & ex.Message, "Directory Error")
        End Try
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub ADTree_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles ADTree.BeforeExpand
        Call PreloadChildren(e.Node)
    End Sub

    Private Sub ComputerList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComputerList.KeyDown
        Dim i As Integer

        ' KeyData includes modifiers, so the Ctrl+A case matches only that exact combination.
        ' Enter reuses the Add button's handler.
        Select Case e.KeyData
            Case Keys.Control Or Keys.A
                For i = 0 To ComputerList.Items.Count - 1
                    ComputerList.SetSelected(i, True)
                Next
            Case Keys.Escape
                ComputerList.ClearSelected()
            Case Keys.Enter
                btnAdd.PerformClick()
        End Select
        Call CheckSelections()
    End Sub

    Private Sub ComputerList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComputerList.MouseDown
        ' IndexFromPoint returns a negative value when the press misses every item, so clicking
        ' empty space clears the selection.
        If ComputerList.IndexFromPoint(e.X, e.Y) < 0 Then
            ComputerList.ClearSelected()
        End If
        Call CheckSelections()
    End Sub

    Private Sub ComputerList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComputerList.Click
        Call CheckSelections()
    End Sub

    Private Sub CheckSelections()
        btnAdd.Enabled = (ComputerList.SelectedItems.Count > 0)
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim strcomp As String

        Me.Cursor = Cursors.WaitCursor
        For Each strcomp In ComputerList.SelectedItems
            ' FindStringExact ignores case, so selecting PC1 when pc1 is already listed adds
            ' nothing.
            If complist.FindStringExact(strcomp) < 0 Then complist.Items.Add(strcomp)
        Next
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub ComputerList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComputerList.DoubleClick
        btnAdd.PerformClick()
    End Sub

End Class

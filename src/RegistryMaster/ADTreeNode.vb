' A TreeNode that carries the DirectoryEntry it was built from, so tree handlers can search below
' the node the user picked.
Imports System.Windows.Forms
Imports System.DirectoryServices

Public Class ADTreeNode
    Inherits System.Windows.Forms.TreeNode
    Private dirEntry As DirectoryEntry

    Public Sub New(ByVal de As DirectoryEntry, ByVal txt As String)
        MyBase.New(txt)
        dirEntry = de
    End Sub

    Public ReadOnly Property GetNode() As Object
        Get
            Return dirEntry
        End Get
    End Property
End Class

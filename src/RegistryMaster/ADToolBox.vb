' Wraps a connection to an Active Directory domain and lists what lies one level below a given
' tree node. Connect must run first: it binds to the domain root and records its distinguished
' name, and the listing methods throw until then. GetChildren returns containers and OUs as
' ADTreeNode objects for the tree, GetComputers returns computer names as strings, and Disconnect
' releases the root entry.
Imports System.DirectoryServices

Public Class ADToolBox
    ''' <summary>
    ''' Root entry set by Connect; Nothing means not connected, which the listing methods check.
    ''' </summary>
    Private dirEntry As DirectoryEntry = Nothing
    Private rootDN As String

    ''' <summary>
    ''' Reads the domain's default naming context from RootDSE; Finally closes the entry whether the
    ''' read succeeds or throws.
    ''' </summary>
    Public Shared Function GetDefaultNamingContext() As String
        Dim dom As New DirectoryEntry("LDAP://RootDSE")
        Try
            dom.AuthenticationType = AuthenticationTypes.ReadonlyServer
            Return CStr(dom.Properties("defaultNamingContext").Value)
        Catch ex As Exception
            Throw ex
        Finally
            dom.Close()
            dom.Dispose()
        End Try
    End Function

    Public Sub Connect()
        Dim dom As New DirectoryEntry("LDAP://RootDSE")
        dom.AuthenticationType = AuthenticationTypes.ReadonlyServer
        Dim basedn As String = CStr(dom.Properties("defaultNamingContext").Value)
        dom.Close()
        dom.Dispose()

        ' Binds to the naming context read above with Secure authentication, then keeps its
        ' distinguishedName as the root node's label.
        dirEntry = New DirectoryEntry("LDAP://" & basedn)
        dirEntry.AuthenticationType = AuthenticationTypes.Secure
        rootDN = dirEntry.Properties("distinguishedName").Value
    End Sub

    ''' <summary>
    ''' Same as Connect, but binds to baseDN with the given credentials.
    ''' </summary>
    Public Sub Connect(ByVal baseDN As String, ByVal username As String, ByVal password As String)
        dirEntry = New DirectoryEntry("LDAP://" & baseDN, username, password)
        dirEntry.AuthenticationType = AuthenticationTypes.Secure
        rootDN = dirEntry.Properties("distinguishedName").Value
    End Sub

    Public ReadOnly Property GetRootDN() As String
        Get
            Return rootDN
        End Get
    End Property

    Public ReadOnly Property GetRootDirectoryEntry() As DirectoryEntry
        Get
            Return dirEntry
        End Get
    End Property

    Public Sub GetChildren(ByVal adtn As ADTreeNode, ByRef childlist As ArrayList)
        If IsNothing(dirEntry) Then
            Throw New Exception("Connection to Active Directory not yet established")
        Else
            ' Searches only the direct children of adtn's entry for containers and OUs; each
            ' result becomes a node labelled with its relative name, such as OU=Sales.
            Dim searcher As New DirectorySearcher(CType(adtn.GetNode, DirectoryEntry))
            Dim resultcollection As SearchResultCollection
            Dim result As SearchResult
            Try
                searcher.PropertiesToLoad.Add("cn")
                searcher.Filter = "(|(objectClass=container)(objectClass=organizationalUnit))"
                searcher.SearchScope = SearchScope.OneLevel
                resultcollection = searcher.FindAll()

                Dim node As DirectoryEntry
                For Each result In resultcollection
                    node = result.GetDirectoryEntry
                    childlist.Add(New ADTreeNode(node, node.Name))
                Next
                resultcollection.Dispose()
            Catch ex As Exception
                ' The message is shown here and the exception is then rethrown, so a caller that
                ' catches it may report the same failure again.
                MsgBox(ex.Message)
                Throw ex
            Finally
                searcher.Dispose()
            End Try
        End If
    End Sub

    Public Sub GetComputers(ByVal adtn As ADTreeNode, ByRef childlist As ArrayList)
        If IsNothing(dirEntry) Then
            Throw New Exception("Connection to Active Directory not yet established")
        Else
            Dim searcher As New DirectorySearcher(CType(adtn.GetNode, DirectoryEntry))
            Dim resultcollection As SearchResultCollection
            Dim result As SearchResult
            Try
                searcher.PropertiesToLoad.Add("cn")
                searcher.Filter = "(objectClass=computer)"
                searcher.SearchScope = SearchScope.OneLevel
                resultcollection = searcher.FindAll()

                Dim node As DirectoryEntry
                For Each result In resultcollection
                    node = result.GetDirectoryEntry
                    ' Adds the cn value of each direct child computer as a plain value, not as a
                    ' tree node.
                    childlist.Add(node.Properties("cn").Value)
                Next
                resultcollection.Dispose()
            Catch ex As Exception
                MsgBox(ex.Message)
                Throw ex
            Finally
                searcher.Dispose()
            End Try
        End If
    End Sub

    Public Sub GetChildrenAll(ByVal adtn As ADTreeNode, ByRef childlist As ArrayList)
        If IsNothing(dirEntry) Then
            Throw New Exception("Connection to Active Directory not yet established")
        Else
            ' Enumerates every direct child with no class filter, unlike GetChildren.
            Dim de As DirectoryEntry = adtn.GetNode
            Dim node As DirectoryEntry

            For Each node In de.Children
                childlist.Add(New ADTreeNode(node, node.Name))
            Next
        End If
    End Sub

    Public Sub Disconnect()
        ' Does nothing when not connected. Afterwards dirEntry is Nothing, so the listing methods
        ' throw until Connect runs again.
        If IsNothing(dirEntry) Then
        Else
            dirEntry.Close()
            dirEntry.Dispose()
            dirEntry = Nothing
        End If
    End Sub

End Class

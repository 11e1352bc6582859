Imports System.Runtime.Serialization.Formatters.Soap
Imports System.DirectoryServices
Imports Microsoft.Win32
Imports System.Security
Imports CynoTor

''' <summary>
''' Holds build-time product settings and the registration state read from the local machine
''' registry. Every member is shared, so the state is process-wide.
''' </summary>
Public Class RMConstants 

    ' ===================================================================
    ' Please enter the product relevant data in this class.
    ' THESE SETTINGS ARE IMPORTANT TO YOUR PRODUCT'S SECURITY. DO NOT 
    ' DISTRIBUTE ANY OF THE FOLLOWNG VALUES TO ANY THIRD PARTY!!!
    ' ===================================================================

    Private Shared appname As String = "Registry Master"                    ' REPLACE WITH YOUR APPLICATION'S NAME
    Private Shared version As String = "2.0.1"                              ' REPLACE WITH YOUR APPLICATION'S VERSION

    ''' <summary>
    ''' key1, key2 and appstr are passed together to the key validator in GetRegistrationInfo.
    ''' Changing any of them changes which registration keys verify.
    ''' </summary>
    Private Shared key1 As Int32 = 3756                                     ' REPLACE WITH YOUR OWN  KEY1 AND KEY2
    Private Shared key2 As Int32 = 6242                                     ' VALUES

    Private Shared appstr As String = "RM"                                  ' REPLACE THIS VALUE WITH THE "registry key"
    ' FOR YOUR APPLICATION. IMPORTANT! -- RENAME THE REGISTRY KEY AS WELL 
    ' inside the solution.

    ' ===================================================================
    ' End of relevant data.
    ' ===================================================================

    ' ===================================================================
    ' Private Shared variables
    ' ===================================================================
    Private Shared nMaxComps As Integer = 5                                 ' Maximum number of computers supported 
    ' by UNREGISTERED version
    Private Shared expirationDate As New Date(2005, 3, 15)                  ' App's expiration date
    ''' <summary>
    ''' Starts False and is set to True only when GetRegistrationInfo finds a stored key that
    ''' verifies. Nothing in this class sets it back to False after that.
    ''' </summary>
    Private Shared bIsRegistered As Boolean = False                         ' Registration status
    Private Shared strRegisteredTo As String = ""                           ' Registered to Name field
    Private Shared strRegistrationKey As String = ""                        ' Registration key
    ' ===================================================================
    ' Name: GetUnregisteredMaxComps()
    ' Purpose: Return maximum len of computers list in case of 
    ' unregistered mode.
    ' ===================================================================
    Public Shared Function GetUnregisteredMaxComps() As Integer
        ' The execution dialog compares this with a 1-based computer counter. With a limit of 5,
        ' unregistered copies stop before the sixth computer.
        Return nMaxComps
    End Function
    ' ===================================================================
    ' Name: GetAppStr()
    '
    ' Purpose: Return compile time application name.
    ' ===================================================================
    Public Shared Function GetAppStr() As String
        Return appstr
    End Function
    ' ===================================================================
    ' Name: GetKey1()
    '
    ' Purpose: Return compile time application KEY1
    ' ===================================================================
    Public Shared Function GetKey1() As Int32
        Return key1
    End Function
    ' ===================================================================
    ' Name: GetKey2()
    '
    ' Purpose: Return compile time application KEY2
    ' ===================================================================
    Public Shared Function GetKey2() As Int32
        Return key2
    End Function
    ' ===================================================================
    ' Name: GetAppName()
    '
    ' Purpose: Return compile time application name.
    ' ===================================================================
    Public Shared Function GetAppName() As String
        Return appname
    End Function
    ' ===================================================================
    ' Name: GetVersion()
    '
    ' Purpose: Return compile time application version.
    ' ===================================================================
    Public Shared Function GetVersion() As String
        Return version
    End Function
    ' ===================================================================
    ' Name: GetExpirationDate()
    '
    ' Purpose: Return compile time Expiration Date.
    ' ===================================================================
    Public Shared Function GetExpirationDate() As Date
        Return expirationDate
    End Function
    Public Shared ReadOnly Property IsRegistered() As Boolean
        Get
            Return bIsRegistered
        End Get

    End Property

    Public Shared ReadOnly Property RegisteredTo() As String
        Get
            Return strRegisteredTo
        End Get

    End Property

    Public Shared ReadOnly Property RegistrationKey() As String
        Get
            Return strRegistrationKey
        End Get

    End Property
    ' ===================================================================
    ' Name: GetRegistrationInfo()
    '
    ' Purpose: Accepts the registration info and checks validity
    ' ===================================================================
    Public Shared Function GetRegistrationInfo()

        ' This opens the key read-only. The result is Nothing when the path does not exist, which
        ' leaves the copy unregistered and the name and key fields empty.
        Dim psk As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Dalterel\RegistryMaster")

        If psk Is Nothing Then
            bIsRegistered = False

        Else
            ' Missing values fall back to the given defaults, so the key string passed to
            ' VerifyKey is never Nothing when this key exists.
            strRegisteredTo = CType(psk.GetValue("registeredto", "DALTEREL, INC."), String)
            strRegistrationKey = CType(psk.GetValue("registration", "DEMO"), String)

            Dim key As New CynoTor(appstr, key1, key2)

            ' A failed check leaves bIsRegistered as it was rather than forcing it to False.
            If key.VerifyKey(strRegistrationKey) Then
                bIsRegistered = True
            End If

        End If

    End Function
    ' ===================================================================
    ' Name: IsBlockedKey()
    '
    ' Purpose: Compares the supplied key to the list of the keys that 
    ' had been disclosed to public and therefore considered not unique.
    ' Returns:  TRUE if the key is a blocked key.
    '           FALSE otherwise.
    ' ===================================================================
    Public Shared Function IsBlockedKey(ByVal key As String)
        ' The first comparison ignores case in the supplied key, the BlockedKeys list does not. A
        ' Nothing key raises an exception here.
        If key.ToUpper().Equals("RM2375138124463796") Or BlockedKeys.IsBlocked(key) Then
            Return (True)
        Else
            Return (False)
        End If
    End Function
End Class

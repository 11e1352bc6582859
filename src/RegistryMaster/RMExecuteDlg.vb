Imports Microsoft.Win32
Imports System.Threading

''' <summary>
''' Progress dialog that runs every action against every computer on a background thread started in
''' Load. It collects a text report in Results and closes itself when the run ends.
''' </summary>
Public Class RMExecuteDlg

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ' ===================================================================
    ' Private variables
    ' ===================================================================
    Private computers As System.Windows.Forms.ListBox
    Private actions As System.Windows.Forms.ListBox
    Private strResults As String
    ''' <summary>
    ''' Set by the Cancel button. It is checked after each computer and between values and subkeys
    ''' in ReadKey, so cancelling takes effect only at those points.
    ''' </summary>
    Private bCancel As Boolean = False
    ''' <summary>
    ''' True while computers are being processed. The Closing handler reads it to refuse closing and
    ''' turn the request into a cancel prompt.
    ''' </summary>
    Private bInProgress As Boolean = False
    
    ' ====================================================================
    ' Name: RMExecuteDlg()
    '
    ' Locals:   complist - List box containing computers
    '           actionslist - List box containing registry actions
    '
    ' Purpose: Default Constructor
    ' ===================================================================
    Public Sub New(ByRef complist As System.Windows.Forms.ListBox, ByRef actionList As System.Windows.Forms.ListBox)
        MyBase.New()

        ' ===============================================================
        ' Initialize component and save the list boxes
        ' ===============================================================
        InitializeComponent()
        ' The list boxes are kept by reference and read by the worker thread, so their items must
        ' not change while the dialog is open.
        computers = complist
        actions = actionList

        ' ===============================================================
        ' Setup progress bar
        ' ===============================================================
        ProgressBar.Minimum = 0
        ' One step per computer and action pair, plus the single step taken at the start of
        ' ExecuteActions. For example, 3 computers and 4 actions give a maximum of 13.
        ProgressBar.Maximum = (computers.Items.Count * actions.Items.Count) + 1
        ProgressBar.Step = 1

    End Sub
    ' ===================================================================
    ' Private Subs
    ' ===================================================================

    ' ====================================================================
    ' Name: btnCancel_Click
    ' ===================================================================
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' ===============================================================
        ' Cancel ongoing operation
        ' ===============================================================
        Dim result As DialogResult = MessageBoxes.AskQuestion("Do you want to cancel the current process?", "Cancel Process")

        If result = Windows.Forms.DialogResult.Yes Then
            ShowStatus("Please wait while process is being cancelled...")
            ' This only sets the flag. The worker finishes its current work before it sees the
            ' flag.
            bCancel = True
            btnCancel.Enabled = False
        End If

    End Sub
    ' ===================================================================
    ' Name: ExecuteActions()
    '
    ' Purpose: Subroutine executes given action list for every
    '          individual computer in the list.
    ' ===================================================================
    Private Sub ExecuteActions()
        Dim bProceed As Boolean
        Dim strComp, str As String
        
        ' ===============================================================
        ' Make sure the first step is executed
        ' ===============================================================
        Invoke(New MethodInvoker(AddressOf ProgressBar.PerformStep))

        ' ===============================================================
        ' Execute actions for each computer in the list
        ' ===============================================================
        Dim nCompNo As Integer = 1

        For Each strComp In computers.Items

            ' ===========================================================
            ' Set in-progress flag
            ' ===========================================================
            bInProgress = True

            ' ===========================================================
            ' Check if this is an UNREGISTERED version and if the 
            ' maximum number of computers has already been reached.
            ' ===========================================================
            If nCompNo > RMConstants.GetUnregisteredMaxComps And Not RMConstants.IsRegistered Then

                str = "This UNREGISTERED version is limited to performing registry actions for up to  " & _
                      RMConstants.GetUnregisteredMaxComps & _
                      " computers only." & vbNewLine & _
                      "To remove this restriction, please register this product at http://www.dalterel.com. Thank You!"
                MessageBoxes.ShowInfo(str, "UNREGISTERED version limit reached")
                AddToResults(vbNewLine + str)
                bInProgress = False
                Exit For
            Else
                ' nCompNo counts computers already started. The limit check above lets computers 1
                ' to the limit through and stops at the next one.
                nCompNo = nCompNo + 1
            End If

            ShowStatus("Connecting to " + strComp + "...")
            AddToResults("Connecting to " + strComp + "...")
            bProceed = True

            ' ===========================================================
            ' Try connecting to the current computer via the 
            ' HKEY_LOCAL_MACHINE registry key
            ' ===========================================================
            Try

                ' This is a connection probe only. Each action later opens its own remote base key
                ' for its hive.
                Dim rootKey As RegistryKey = RegistryKey.OpenRemoteBaseKey(RegistryHive.LocalMachine, strComp)
                rootKey.Close()
                AddToResults("OK")

            Catch ex As Exception

                ' ===============================================================
                ' Report error
                ' ===============================================================
                AddToResults("FAILED (" + ex.Message.Replace(vbNewLine, "") + ")")

                ' Take one overall step per skipped action so the bar still reaches its maximum
                ' when a computer cannot be reached.
                For Each action In actions.Items
                    Invoke(New MethodInvoker(AddressOf ProgressBar.PerformStep))
                Next

                bProceed = False

            Finally
                AddToResults(vbNewLine)
            End Try

            If bProceed Then

                ' ===========================================================
                ' Cycle thru registry actions for this computer
                ' ===========================================================
                For Each action As RegKeyAction In actions.Items

                    ' ===========================================================
                    ' Show current action and perform action
                    ' ===========================================================
                    ShowStatus("Processing " + strComp + " - " + action.ToString + "...")
                    AddToResults("Performing action: " + action.ToString + "...", 1)

                    Dim hive As Microsoft.Win32.RegistryHive

                    ' ===========================================================
                    ' Open root key for current action instance
                    ' ===========================================================

                    Select Case action.Hive
                        Case RegHive.HKCR
                            hive = RegistryHive.ClassesRoot

                        Case RegHive.HKLM
                            hive = RegistryHive.LocalMachine

                        Case RegHive.HKU
                            hive = RegistryHive.Users

                        ' Any other hive value, HKLM included, is read from HKEY_LOCAL_MACHINE.
                        Case Else
                            hive = RegistryHive.LocalMachine

                    End Select

                    Dim rootKey As RegistryKey = Nothing
                    Dim key As RegistryKey = Nothing
                    Dim bPerform As Boolean = False

                    Try
                        ' A failure to open the remote base key for the action's hive is reported
                        ' like a failure to open the key.
                        rootKey = RegistryKey.OpenRemoteBaseKey(hive, strComp)
                        ' The key is opened read-only. Delete reopens it writable below, and write
                        ' goes through CreateSubKey on the root key instead.
                        key = rootKey.OpenSubKey(action.RegKey)

                        ' A missing key is an error for read and delete but not for write, which
                        ' creates it.
                        If key Is Nothing And Not action.ActionType = RegActionType.WRITE Then
                            Throw New System.Exception("Key does not exist")
                        Else
                            bPerform = True
                        End If

                    Catch ex As Exception
                        ' A key-open failure is reported on the action's line, and the action is
                        ' then not performed.
                        AddToResults("FAILED (" + ex.Message.Replace(vbNewLine, "") + ")" + vbNewLine)
                    End Try

                    ' ===========================================================
                    ' Perform action
                    ' ===========================================================
                    If bPerform Then

                        Select Case action.ActionType

                            Case RegActionType.READ

                                AddToResults(vbNewLine)
                                ' ReadKey writes its own report lines, so no OK is added for
                                ' reads.
                                Try
                                    ReadKey(key, action.IncludeSubkeys, action.RegVal)
                                Catch ex As Exception
                                    AddToResults("FAILED (" + ex.Message.Replace(vbNewLine, "") + ")" + vbNewLine, 2)
                                End Try

                            Case RegActionType.DELETE

                                Try

                                    ' ===========================================================
                                    ' Close and re-open key in read-write mode and try to 
                                    ' delete the key.
                                    ' ===========================================================
                                    key.Close()
                                    ' The read-only key cannot delete values, so it is reopened
                                    ' writable for the value case. Subkey deletion goes through
                                    ' rootKey.
                                    key = rootKey.OpenSubKey(action.RegKey, True)
                                    DeleteKey(rootKey, action.RegKey, key, action.IncludeSubkeys, action.RegVal)
                                    AddToResults("OK" + vbNewLine)

                                Catch ex As Exception
                                    AddToResults("FAILED (" + ex.Message.Replace(vbNewLine, "") + ")" + vbNewLine)
                                End Try

                            Case RegActionType.WRITE

                                ' ===========================================================
                                ' Write given key value
                                ' ===========================================================
                                Try

                                    ' Creates the key path if it is missing. With no data, only
                                    ' the key is created.
                                    WriteKey(rootKey, action.RegKey, action.RegVal, action.Data)
                                    AddToResults("OK" + vbNewLine)

                                Catch ex As Exception
                                    AddToResults("FAILED (" + ex.Message.Replace(vbNewLine, "") + ")" + vbNewLine)
                                End Try

                        End Select

                        ' Reset the per-task bar and label after every action so the next one
                        ' starts from zero.
                        Invoke(New MethodInvoker(Sub() CurrentTaskProgressBar.Value = 0))
                        SetCurrentTask("Ready")

                    End If

                    ' ===========================================================
                    ' Close keys
                    ' ===========================================================
                    If Not key Is Nothing Then key.Close()
                    If Not rootKey Is Nothing Then rootKey.Close()
                    ' Exactly one overall step per action, matching the progress bar maximum.
                    Invoke(New MethodInvoker(AddressOf ProgressBar.PerformStep))

                Next

            End If

            ' Cancel is checked only after all actions for the current computer have run. ReadKey
            ' returns early, but the remaining actions for that computer still run.
            If bCancel Then Exit For

        Next

        ' ===============================================================
        ' Finished!
        ' ===============================================================
        bInProgress = False
        If bCancel Then
            AddToResults(vbNewLine + "Process cancelled by user" + vbNewLine)
        End If

        ' The form is closed on its window's thread after bInProgress is False, so the Closing
        ' handler does not block it.
        Invoke(New MethodInvoker(AddressOf Me.Close))

    End Sub
    ' ===================================================================
    ' Name: ConvertBytesToString()
    '
    ' Purpose: Converts given byte array into hex string.
    '
    ' Locals:   bytArr - given byte array
    '
    ' Returns: Byte array converted into string as a set of hex values.
    '
    ' ===================================================================
    Private Function ConvertBytesToString(ByVal bytArr() As Byte) As String
        Dim Value As Byte
        Dim bytStr As String
        Dim strREG_BINARY As New System.Text.StringBuilder()

        ' ===============================================================
        ' Retrieve the Byte array
        ' ===============================================================
        For Each Value In bytArr
            ' ===========================================================
            ' Translate to hex and add to result
            ' ===========================================================
            bytStr = Hex(Value)
            ' Pad single-digit values so every byte shows as two hex digits. For example, bytes 10
            ' and 255 give "0A FF". Trim drops the trailing space, and an empty array gives "".
            If (bytStr.Length = 1) Then bytStr = "0" + bytStr
            strREG_BINARY.Append(bytStr + " ")
        Next

        Return strREG_BINARY.ToString.Trim

    End Function
    ' ===================================================================
    ' Name: WriteKey()
    '
    ' Purpose: Adds given registry key, value, and data
    '
    ' Locals:   rootkey - ROOT KEY
    '           key - key path to create
    '           value_name - value name to add
    '           value - value itself
    '
    ' Returns: Nothing.
    '
    ' ===================================================================
    Private Sub WriteKey(ByVal rootkey As RegistryKey, _
                         ByVal key As String, _
                         Optional ByVal value_name As String = "", _
                         Optional ByVal value As Object = Nothing)

        ' ===============================================================
        ' Create subkey and add value to it
        ' ===============================================================
        Dim regKey As RegistryKey = rootkey.CreateSubKey(key)
        ' With Nothing as data, only the key is created or opened. An empty value name sets the
        ' key's default value.
        If Not value Is Nothing Then
            ' ===========================================================
            ' Create subkey and add value to it
            ' ===========================================================
            regKey.SetValue(value_name, value)
        End If
        regKey.Close()

    End Sub
    ' ===================================================================
    ' Name: DeleteKey()
    '
    ' Purpose: Delete given key, subkey or value
    '
    ' Locals:   rootkey - root key
    '           keyname - key path
    '           key - actual key
    '           bSubkeys - indicates whether to delete subkeys
    '           value_name - value to be deleted
    '
    ' Returns: Nothing.
    '
    ' ===================================================================
    Private Sub DeleteKey(ByVal rootkey As RegistryKey, _
                          ByVal keyname As String, _
                          ByVal key As RegistryKey, _
                          Optional ByVal bSubkeys As Boolean = False, _
                          Optional ByVal value_name As String = "")

        ' bSubkeys takes priority, so a value name is ignored when subkeys are included.
        ' DeleteSubKey fails when the key still has subkeys, so without bSubkeys only a leaf key
        ' can be removed.
        If bSubkeys Then
            ' ===========================================================
            ' Delete entire key tree
            ' ===========================================================
            rootKey.DeleteSubKeyTree(keyname)
        ElseIf value_name = "" Then
            ' ===========================================================
            ' Delete key and all its subkeys and values
            ' ===========================================================
            rootKey.DeleteSubKey(keyname, True)
        Else
            ' ===========================================================
            ' Delete value only
            ' ===========================================================
            key.DeleteValue(value_name)
        End If

    End Sub
    ' ===================================================================
    ' Name: ReadKey()
    '
    ' Purpose: Reads given registry key, its values and optionally subkeys
    '
    ' Locals:   key - key to read
    '           bSubkeys - indicates if subkeys must be also read
    '           value_name - value name to specifically read
    '           strValue - value read
    '           strValueName - name of the value being read at any given point
    '           tabs - number of tabs preceeding the registry key
    '
    ' Returns: Nothing.
    '
    ' ===================================================================
    Private Sub ReadKey(ByVal key As RegistryKey, _
                         Optional ByVal bSubkeys As Boolean = False, _
                         Optional ByVal value_name As String = "", _
                         Optional ByVal tabs As Integer = 2)
        Dim strValue As String

        ' ===========================================================
        ' Display key name and setup status
        AddToResults(key.Name + vbNewLine, tabs)
        Invoke(New MethodInvoker(Sub() CurrentTaskProgressBar.Minimum = 0))
        Invoke(New MethodInvoker(Sub() CurrentTaskProgressBar.Value = 0))
        ' One step is taken before reading, one per value, and one is spare. For example, 3 values
        ' give a maximum of 5, and the bar reaches 4 after the loop.
        Dim nMaximum As Integer = key.ValueCount + 2
        Invoke(New MethodInvoker(Sub() CurrentTaskProgressBar.Maximum = nMaximum))
        Invoke(New MethodInvoker(Sub() CurrentTaskProgressBar.Step = 1))
        Invoke(New MethodInvoker(AddressOf CurrentTaskProgressBar.PerformStep))
        SetCurrentTask("Reading " + key.Name + "...")

        ' ===========================================================
        ' If a value name is given, read only that value
        ' ===========================================================
        If value_name <> "" Then
            Try
                ' GetValue returns Object, and the assignment converts it to String. Data that
                ' fails the conversion is reported as "Binary Value".
                strValue = key.GetValue(value_name)
            Catch ex As Exception
                strValue = "Binary Value"
            End Try
            AddToResults(value_name + ": " + strValue + vbNewLine, tabs + 1)

            Invoke(New MethodInvoker(Sub() CurrentTaskProgressBar.Value = CurrentTaskProgressBar.Maximum))

        Else

            ' ===========================================================
            ' Otherwise read all values of this key
            ' ===========================================================
            Dim strValueName As String
            For Each strValueName In key.GetValueNames()
                Dim str As String
                SetCurrentTask("Reading value of " + strValueName + "...")
                Try
                    ' ToString on an array returns its type name, which is how binary and
                    ' multi-string data are recognised below. Data whose GetValue returns Nothing
                    ' ends up as "Unknown data type".
                    strValue = key.GetValue(strValueName).ToString

                    ' ============================================================
                    ' Convert binary values into hex value string
                    ' ============================================================
                    If strValue = "System.Byte[]" Then
                        strValue = "BINARY (hex): " & ConvertBytesToString(key.GetValue(strValueName))
                    End If

                    ' ============================================================
                    ' Convert REG_MULTI_SZ strings into multi-line string
                    ' ============================================================
                    If strValue = "System.String[]" Then
                        strValue = "MULTI_SZ: "

                        For Each str In key.GetValue(strValueName)
                            strValue = strValue + str + "; "
                        Next

                    End If

                Catch ex As Exception
                    strValue = "Unknown data type"
                End Try

                ' The default value of a key has an empty name.
                If strValueName = "" Then strValueName = "(default)"

                AddToResults(strValueName + " = " + strValue + vbNewLine, tabs + 1)
                ' Cancel stops reading only after the current value has been written to the
                ' report.
                If bCancel Then Exit Sub
                Invoke(New MethodInvoker(AddressOf CurrentTaskProgressBar.PerformStep))

            Next

            ' ===========================================================
            ' Now read subkeys if need be
            ' ===========================================================
            If bSubkeys Then
                Dim subkeyName As String
                Dim regKey As RegistryKey
    
                For Each subkeyName In key.GetSubKeyNames
                    Try
                        regKey = key.OpenSubKey(subkeyName)
                        ' Subkeys are read recursively without a value name, so all their values
                        ' are listed. The indent falls back to the default of 2 tabs, and full key
                        ' names show the nesting.
                        ReadKey(regKey, True)
                        regKey.Close()
                    Catch ex As System.Security.SecurityException
                        ' OpenSubKey raises SecurityException when access is denied. Other
                        ' failures are reported generically, and reading continues with the next
                        ' subkey.
                        AddToResults("Access Denied - " + ex.Message, tabs + 1)
                    Catch ex As Exception
                        AddToResults("Error - " + ex.Message, tabs + 1)
                    End Try

                    If bCancel Then Exit Sub

                Next
            End If
        End If

    End Sub
    Private Sub SetCurrentTask(ByVal str As String)

        ' ==========================================================
        ' Sets current task to reading current key
        '
        ' Locals:   str - Custom text to show
        ' ==========================================================
        Invoke(New MethodInvoker(Sub() lblCurrentTaskText.Text = str))

    End Sub
    ' ===================================================================
    ' Name: AddToResults()
    '
    ' Purpose: Records the results of each operation
    '
    ' Locals:   str - operation description
    '           numTabs - number of tabs to indent
    '
    ' ===================================================================
    Private Sub AddToResults(ByVal str As String, Optional ByVal numTabs As Integer = 0)
        ' Tabs are added only before the text, so a multi-line str is indented on its first line
        ' only.
        If numTabs > 0 Then
            For i = 0 To numTabs - 1
                strResults += vbTab
            Next
        End If
        ' strResults stays Nothing, and so does Results, if no computer was processed.
        strResults += str
    End Sub
    ' ===================================================================
    ' Name: ShowStatus()
    '
    ' Purpose: Shows current processing status
    '
    ' Locals:   str - status text to show
    ' ===================================================================
    Private Sub ShowStatus(ByVal str As String)
        Invoke(New MethodInvoker(Sub() lblProgress.Text = str))
    End Sub
    ' ===================================================================
    ' Name: Property Results
    '
    ' Purpose: Providing access to the final results of action execution
    ' ===================================================================
    ReadOnly Property Results() As String
        Get
            Return strResults
        End Get

    End Property
    
    ' ===================================================================
    ' Event handler functions
    ' ===================================================================
    ' ===================================================================
    ' Name: RMExecuteDlg_Load
    ' ===================================================================
    Private Sub RMExecuteDlg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' ===============================================================
        ' Start thread that will perform actions
        ' ===============================================================
        Dim threadExecute As Thread
        ' Actions run off the UI thread so the dialog can keep repainting and accept Cancel while
        ' remote calls block.
        threadExecute = New Thread(AddressOf Me.ExecuteActions)
        threadExecute.Start()

    End Sub
    ' ===================================================================
    ' Name: RMExecuteDlg_Closing
    '
    ' Purpose: Prevents form from closing if executing is still going on
    ' ===================================================================
    Private Sub RMExecuteDlg_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing while busy is refused and routed to the Cancel button, which asks for
        ' confirmation. The worker closes the form itself once it finishes.
        If bInProgress Then
            e.Cancel = bInProgress
            btnCancel.PerformClick()
        End If
    End Sub

End Class

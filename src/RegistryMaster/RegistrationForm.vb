' A modal registration dialog: on load it shows the application name and version, loads any stored
' registration, and either fills in the saved name and key or shows purchase instructions. OK
' requires both fields, ends the process at once for a blocked key, and accepts "DEMO" without
' verification. Any other key must pass the CynoTor check before the name and key are written
' under HKLM\Software. Cancel closes with a Cancel result and saves nothing.
Option Explicit On 
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports Microsoft.Win32

Public Class RegistrationForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub RegistrationForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblApp.Text = RMConstants.GetAppName
        lblVersion.Text = "Version: " + RMConstants.GetVersion
        RMConstants.GetRegistrationInfo()
        If (RMConstants.IsRegistered) Then
            lblInfo.Text = "Thank you for registering " + RMConstants.GetAppName + "!" + vbNewLine + vbNewLine + "Please visit http://www.dalterel.com for updates and other great software."
            editRegisteredTo.Text = RMConstants.RegisteredTo
            editRegistrationKey.Text = RMConstants.RegistrationKey
        Else
            lblInfo.Text = "To purchase this software, please visit http://www.dalterel.com. If you have already purchased this software, please enter the registration information you received below." + vbNewLine + vbNewLine + "Enter DEMO as the registration key to run this program in UNREGISTERED mode."
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Uses raw lengths, so text made only of spaces passes this check even though the trimmed
        ' values are what gets saved.
        If (editRegisteredTo.Text.Length = 0 Or editRegistrationKey.Text.Length = 0) Then
            MessageBoxes.ShowError("Please enter all required information. Thank You.", "Missing Info")
        Else
            If (RMConstants.IsBlockedKey(editRegistrationKey.Text.Trim()) = True) Then
                ' don't even bother them with additional info, just quit the app!
                MessageBoxes.ShowError("You are attempting to use a stolen/hacked registration key." + vbCrLf + "DALTEREL, INC. reserves the right to report you to the" + vbCrLf + "appropriate authorities!" + vbCrLf + vbCrLf + "This program will exit IMMEDIATELY!", "BLOCKED REGISTRATION KEY")
                ' quit app now
                End
            End If
            ' Trimmed and upper-cased, so " demo " also counts; a DEMO key skips verification but
            ' is still saved below.
            If Not editRegistrationKey.Text.ToUpper.Trim = "DEMO" Then ' allow DEMO registration
                Dim oKeyVal As New CynoTor(RMConstants.GetAppStr(), RMConstants.GetKey1(), RMConstants.GetKey2())
                If Not oKeyVal.VerifyKey(editRegistrationKey.Text.Trim) Then
                    MessageBoxes.ShowError("You have entered an invalid registration key." + vbCrLf + "Please make sure you enter the registration number" + vbCrLf + "exactly as it is shown in your registration email.", "Invalid registraton key")
                    ' Returns without closing, so the dialog stays open for the user to correct
                    ' the key.
                    Exit Sub
                End If
            End If
            ' save reg info into registry
            Dim regSoftware As RegistryKey
            Try
                ' Opening HKLM\Software for writing needs write access to that hive; any exception
                ' from here on is caught below.
                regSoftware = Registry.LocalMachine.OpenSubKey("Software", True)
                ' CreateSubKey opens the subkey if it already exists, so registering again
                ' overwrites both values.
                Dim regSC As RegistryKey = regSoftware.CreateSubKey("Dalterel\RegistryMaster")
                regSC.SetValue("registeredto", editRegisteredTo.Text.Trim)
                regSC.SetValue("registration", editRegistrationKey.Text.Trim)
            Catch ex As Exception
                MessageBoxes.ShowError("Unable to save registration information!", "Registration Error")
            End Try
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
End Class

Imports System.IO
Imports System.Reflection

' One WinForms message loop at a time: the tests share Mono's X11 driver and the process-wide
' registration state.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests that show windows. Starting GDI+ opens and closes an X connection; under this
''' machine's sandbox the connection that WinForms opens right after it now and then fails
''' (EAGAIN, "Could not open display"), so GDI+ is started first, a moment apart.
''' </summary>
<CollectionDefinition("Display")>
Public Class DisplayCollection
    Implements ICollectionFixture(Of DisplayCollection)

    Public Sub New()
        Using New Bitmap(1, 1)
        End Using
        Threading.Thread.Sleep(500)
    End Sub
End Class

''' <summary>
''' Test helpers: an empty Mono registry for the test process, the main window as the program
''' opens it, file dialogs answered with a path, and private handlers called by name.
''' </summary>
Public Module UI
    Private registryPath As String

    ''' <summary>
    ''' Points Mono's registry at an empty temporary folder, once, before anything reads it, and
    ''' gives it the HKLM\Software key that Windows always has.
    ''' </summary>
    Public Sub UseTempRegistry()
        If registryPath Is Nothing Then
            registryPath = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
            Directory.CreateDirectory(registryPath)
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", registryPath)
            Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software").Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows the main window; its Load asks to register, and the prompt is cancelled.
    ''' </summary>
    Public Function OpenMain() As RegMasterForm
        UseTempRegistry()
        Dim main As New RegMasterForm
        Using watcher As New DialogWatcher(Sub(f) CType(f, RegistrationForm).btnCancel.PerformClick())
            main.Show()
            Assert.Equal(New String() {"Registration Information"}, watcher.Seen.ToArray())
        End Using
        Return main
    End Function

    ''' <summary>
    ''' Types path into a Mono file dialog's name box and presses its Open or Save button; any
    ''' other window, such as the message box that follows, is answered Yes.
    ''' </summary>
    Public Sub AnswerWithFile(ByVal dlg As Form, ByVal path As String)
        If dlg.GetType().Name <> "DialogForm" Then
            DialogWatcher.Answer(dlg, DialogResult.Yes)
            Exit Sub
        End If
        For Each c As Control In dlg.Controls
            If c.GetType() Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = path
        Next
        For Each c As Control In dlg.Controls
            If c.Text = "Open" Or c.Text = "Save" Then CType(c, Button).PerformClick()
        Next
    End Sub

    ''' <summary>
    ''' Calls a private member of the program, such as an event handler, by name.
    ''' </summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, args)
    End Function

    Public Function NewTempFile(ByVal ext As String, Optional ByVal text As String = Nothing) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() + ext)
        If text IsNot Nothing Then IO.File.WriteAllText(file, text)
        Return file
    End Function
End Module

''' <summary>
''' Answers each modal dialog or message box that opens while it runs: a timer on the test's
''' thread finds the new window and hands it to the handler from the window's own message queue,
''' so the handler may open further dialogs. The captions of the windows answered are kept in
''' order in Seen.
''' </summary>
Public Class DialogWatcher
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly known As New List(Of Form)
    Private ReadOnly handler As Action(Of Form)
    Private failure As Exception
    Private ReadOnly started As Stopwatch = Stopwatch.StartNew()
    Private WithEvents timer As New Timer With {.Interval = 50}

    Public Sub New(ByVal handler As Action(Of Form))
        For Each f As Form In Application.OpenForms
            known.Add(f)
        Next
        Me.handler = handler
        timer.Start()
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        If failure Is Nothing And started.Elapsed.TotalSeconds > 60 Then failure = New TimeoutException("A dialog is still open after 60 seconds")
        For Each f As Form In New ArrayList(Application.OpenForms)
            If f.Visible And f.Modal And failure IsNot Nothing Then
                f.Close()
            ElseIf f.Visible And f.Modal And Not known.Contains(f) Then
                known.Add(f)
                Seen.Add(f.Text)
                f.BeginInvoke(New MethodInvoker(Sub() Handle(f)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' After a handler fails, or a minute has passed, every modal window is closed, so the test
    ''' does not wait on one, and Dispose throws the failure on the test's thread.
    ''' </summary>
    Private Sub Handle(ByVal f As Form)
        Try
            handler(f)
        Catch ex As Exception
            If failure Is Nothing Then failure = ex
        End Try
    End Sub

    ''' <summary>
    ''' Closes a message box with the given answer.
    ''' </summary>
    Public Shared Sub Answer(ByVal box As Form, ByVal result As DialogResult)
        box.DialogResult = result
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        timer.Dispose()
        If failure IsNot Nothing Then Throw New Exception("A dialog's handler failed", failure)
    End Sub
End Class

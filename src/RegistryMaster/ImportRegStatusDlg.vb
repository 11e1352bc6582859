Imports System.IO
Imports System.Text

''' <summary>
''' Progress dialog that reads a .reg file (REGEDIT4 or version 5.00) into the given registry action
''' list. It reads the file when shown, reports what it skipped in ResultsText and closes itself.
''' </summary>
Public Class ImportRegStatusDlg

    ' ===================================================================
    ' Private variables
    ' ===================================================================
    Private strFileName As String
    Private actions As System.Windows.Forms.ListBox
    Private strResults As String
    Private nAdded As Integer = 0
    ''' <summary>
    ''' The key that value lines belong to. Nothing after a deleted key or one of another hive.
    ''' </summary>
    Private strKey As String = Nothing
    Private keyHive As RegHive
    Private bKeyHasActions As Boolean
    ''' <summary>
    ''' hex(7) data holds UTF-16 strings in version 5.00 files and ANSI strings in REGEDIT4 files.
    ''' </summary>
    Private multiSzEncoding As Encoding = Encoding.Unicode

    ' ====================================================================
    ' Name: ImportRegStatusDlg()
    '
    ' Locals:   filename - .reg file to import
    '           actionList - List box the registry actions are added to
    ' ===================================================================
    Public Sub New(ByVal filename As String, ByRef actionList As System.Windows.Forms.ListBox)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        strFileName = filename
        actions = actionList
    End Sub
    ' ===================================================================
    ' Name: Property ResultsText
    '
    ' Purpose: The file name, each skipped line and the number of actions added
    ' ===================================================================
    ReadOnly Property ResultsText() As String
        Get
            Return strResults
        End Get
    End Property
    ' ===================================================================
    ' Name: ImportFile()
    '
    ' Purpose: Joins continued lines and imports each of them.
    ' ===================================================================
    Private Sub ImportFile()
        strResults = "Importing " + strFileName + "..." + vbNewLine
        Try
            ' The reader tells UTF-16 (version 5.00) from ANSI (REGEDIT4) by the byte order mark.
            Dim fileLines() As String = File.ReadAllLines(strFileName, Encoding.Default)
            ProgressBar.Maximum = fileLines.Length
            Dim i As Integer = 0
            While i < fileLines.Length
                Dim nLine As Integer = i + 1
                Dim line As String = fileLines(i).Trim()
                While line.EndsWith("\") And i + 1 < fileLines.Length
                    i += 1
                    line = line.Substring(0, line.Length - 1) + fileLines(i).Trim()
                End While
                i += 1
                Try
                    ImportLine(line)
                Catch ex As Exception
                    strResults += "Skipped line " & nLine & " (" + ex.Message + "): " + line + vbNewLine
                End Try
                ProgressBar.Value = i
            End While
            AddKeyWrite()
        Catch ex As Exception
            strResults += "FAILED (" + ex.Message.Replace(vbNewLine, "") + ")" + vbNewLine
        End Try
        strResults += nAdded & " registry action(s) imported." + vbNewLine
    End Sub
    ' ===================================================================
    ' Name: ImportLine()
    '
    ' Purpose: Turns one line into registry actions; throws with the reason to skip it.
    ' ===================================================================
    Private Sub ImportLine(ByVal line As String)
        If line = "" Or line.StartsWith(";") Or line = "Windows Registry Editor Version 5.00" Then
            Exit Sub
        ElseIf line = "REGEDIT4" Then
            multiSzEncoding = Encoding.Default
        ElseIf line.StartsWith("[") And line.EndsWith("]") Then
            AddKeyWrite()
            strKey = Nothing
            Dim path As String = line.Substring(1, line.Length - 2)
            Dim bDelete As Boolean = path.StartsWith("-")
            If bDelete Then path = path.Substring(1)
            Dim hive As RegHive
            Select Case path.Substring(0, path.IndexOf("\") + 1).ToUpper()
                Case "HKEY_CLASSES_ROOT\"
                    hive = RegHive.HKCR
                Case "HKEY_LOCAL_MACHINE\"
                    hive = RegHive.HKLM
                Case "HKEY_USERS\"
                    hive = RegHive.HKU
                Case Else
                    Throw New Exception("hive not supported")
            End Select
            path = path.Substring(path.IndexOf("\") + 1)
            If bDelete Then
                AddAction(New RegKeyAction(RegActionType.DELETE, hive, path, "", RegValType.REG_SZ, Nothing, True))
            Else
                strKey = path
                keyHive = hive
                bKeyHasActions = False
            End If
        ElseIf line.StartsWith("@=") Or line.StartsWith("""") Then
            If strKey Is Nothing Then Throw New Exception("value outside a supported key")
            Dim name As String = ""
            Dim rest As String = line.Substring(1)
            If line.StartsWith("""") Then name = ReadString(line, rest)
            If Not rest.StartsWith("=") Then Throw New Exception("no value")
            rest = rest.Substring(1)

            If rest = "-" And name <> "" Then
                AddAction(New RegKeyAction(RegActionType.DELETE, keyHive, strKey, name))
            ElseIf rest.StartsWith("""") Then
                Dim data As String = ReadString(rest, rest)
                If rest <> "" Then Throw New Exception("text after the value")
                AddAction(New RegKeyAction(RegActionType.WRITE, keyHive, strKey, name, RegValType.REG_SZ, data))
            ElseIf rest.StartsWith("dword:") Then
                AddAction(New RegKeyAction(RegActionType.WRITE, keyHive, strKey, name, RegValType.REG_DWORD, Convert.ToInt32(rest.Substring(6), 16)))
            ElseIf rest.StartsWith("hex:") Then
                AddAction(New RegKeyAction(RegActionType.WRITE, keyHive, strKey, name, RegValType.REG_BINARY, ReadHex(rest.Substring(4))))
            ElseIf rest.StartsWith("hex(7):") Then
                ' The strings end with a null each and the list with one more.
                Dim text As String = multiSzEncoding.GetString(ReadHex(rest.Substring(7))).TrimEnd(ChrW(0))
                Dim items() As String = New String() {}
                If text <> "" Then items = text.Split(ChrW(0))
                AddAction(New RegKeyAction(RegActionType.WRITE, keyHive, strKey, name, RegValType.REG_MULTI_SZ, items))
            Else
                Throw New Exception("value type not supported")
            End If
        Else
            Throw New Exception("not a key or value")
        End If
    End Sub
    ' ===================================================================
    ' Name: ReadString()
    '
    ' Purpose: Reads a quoted string at the start of text, undoing \\ and \".
    '          rest gets what follows the closing quote.
    ' ===================================================================
    Private Function ReadString(ByVal text As String, ByRef rest As String) As String
        Dim sb As New StringBuilder
        Dim i As Integer = 1
        While i < text.Length
            If text.Chars(i) = "\"c And i + 1 < text.Length Then
                i += 1
            ElseIf text.Chars(i) = """"c Then
                rest = text.Substring(i + 1)
                Return sb.ToString()
            End If
            sb.Append(text.Chars(i))
            i += 1
        End While
        Throw New Exception("no closing quote")
    End Function
    ' ===================================================================
    ' Name: ReadHex()
    '
    ' Purpose: Converts comma separated hex bytes (i.e. 00,af,2e) into a byte array.
    ' ===================================================================
    Private Function ReadHex(ByVal text As String) As Byte()
        If text = "" Then Return New Byte() {}
        Dim parts() As String = text.Split(","c)
        Dim bytArr(parts.Length - 1) As Byte
        For idx As Integer = 0 To parts.Length - 1
            bytArr(idx) = Convert.ToByte(parts(idx).Trim(), 16)
        Next
        Return bytArr
    End Function
    ' ===================================================================
    ' Name: AddKeyWrite()
    '
    ' Purpose: A key that gave no value actions is written as a key alone.
    ' ===================================================================
    Private Sub AddKeyWrite()
        If Not strKey Is Nothing And Not bKeyHasActions Then
            AddAction(New RegKeyAction(RegActionType.WRITE, keyHive, strKey))
        End If
    End Sub

    Private Sub AddAction(ByVal rka As RegKeyAction)
        actions.Items.Add(rka)
        nAdded += 1
        bKeyHasActions = True
    End Sub

    ' ===================================================================
    ' Event handler functions
    ' ===================================================================
    Private Sub ImportRegStatusDlg_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        lblProgress.Text = "Importing " + Path.GetFileName(strFileName) + "..."
        lblProgress.Refresh()
        ImportFile()
        Me.Close()
    End Sub

End Class

' Edits one registry action in a dialog: the action kind, hive, key path, value name, value type,
' data text and a subkeys flag. One constructor opens a blank form with default choices; the other
' fills the controls from an existing RegKeyAction and renders its data as text by value type. The
' event handlers keep the controls consistent: the action enables data and type, the value name
' switches between type and subkeys, and key text gates OK. OK parses the text through IsDataValid
' and stores a new RegKeyAction in rka, Cancel sets rka to Nothing, and GetRegKeyAction returns
' whatever was stored last.
Imports System.Text
Partial Public Class RegKeyForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        actionCombo.SelectedIndex = RegActionType.READ
        hiveCombo.SelectedIndex = RegHive.HKLM
        valueTypeCombo.SelectedIndex = RegValType.REG_SZ

    End Sub

    ''' <summary>
    ''' Set by the second constructor, replaced on a valid OK and set to Nothing on Cancel; after
    ''' the blank constructor it stays Nothing unless OK succeeds.
    ''' </summary>
    Dim rka As RegKeyAction 'Keeps track of what we are returning to user
    Public Sub New(ByRef regkey_action As RegKeyAction)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        rka = regkey_action

        ' The action is set first because its change handler clears editData and resets the type
        ' to REG_SZ while the value name is still empty; the fields filled afterwards are not
        ' overwritten.
        actionCombo.SelectedIndex = rka.ActionType
        If (rka.ActionType = RegActionType.DELETE Or rka.ActionType = RegActionType.READ) Then
            chkIncludeSubkeys.Enabled = True
            ' If RegVal is not empty, assigning editValueName below runs CheckValueTypeEnabled,
            ' which unchecks and disables this box again.
            If rka.IncludeSubkeys = True Then chkIncludeSubkeys.Checked = True
        End If
        hiveCombo.SelectedIndex = rka.Hive
        editRegKey.Text = rka.RegKey
        editValueName.Text = rka.RegVal
        ' The type is set after the value name because an empty name would otherwise reset it to
        ' REG_SZ.
        valueTypeCombo.SelectedIndex = rka.RegValType
        Dim data As String


        ' data starts as Nothing, which & treats as empty, so a DWORD of 5 becomes "5"; bytes
        ' {&H0A, &HFF} become "0A FF".
        Select Case rka.RegValType
            Case RegValType.REG_BINARY
                data = ConvertBytesToString(rka.Data)
            Case RegValType.REG_DWORD
                data &= rka.Data
            Case RegValType.REG_MULTI_SZ
                ' One item a line, with no line break after the last, so OK gives the same items.
                If Not rka.Data Is Nothing Then
                    data = String.Join(vbCrLf, CType(rka.Data, String()))
                End If
            Case Else
                data &= rka.Data
        End Select
        editData.Text = data

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim dataObj As New Object
        ' IsDataValid replaces dataObj with the parsed value; on failure it shows an error and the
        ' dialog stays open with rka unchanged.
        If IsDataValid(editData.Text, dataObj) = True Then
            Me.DialogResult = DialogResult.OK
            ' Each combo's SelectedIndex is passed as the matching enum value.
            rka = New RegKeyAction(actionCombo.SelectedIndex, hiveCombo.SelectedIndex, editRegKey.Text, editValueName.Text, valueTypeCombo.SelectedIndex, dataObj, chkIncludeSubkeys.Checked)
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Empty text is returned before any type-specific parsing: as an empty array for REG_BINARY
    ''' and REG_MULTI_SZ, whose data is an array, and as "" for the other types.
    ''' </summary>
    Private Function IsDataValid(ByVal dataText As String, ByRef dataObj As Object) As Boolean
        If dataText = "" Then
            dataObj = ""
            If valueTypeCombo.SelectedIndex = RegValType.REG_BINARY Then dataObj = New Byte() {}
            If valueTypeCombo.SelectedIndex = RegValType.REG_MULTI_SZ Then dataObj = New String() {}
            Return True
        End If
        Select Case valueTypeCombo.SelectedIndex
            Case RegValType.REG_BINARY
                ' Tokens are split on single spaces; each may have at most two characters and is
                ' read as hex, so "00 AF 2E" gives bytes 0, 175, 46.
                Dim dataArr() As String = dataText.Split(New Char() {" "c})
                Dim byteList As New ArrayList
                Dim hexVal As String
                For Each hexVal In dataArr
                    Try
                        If hexVal.Length > 2 Then
                            MessageBoxes.ShowError("Binary data must consist of hexadecimal numbers" & vbCrLf & "separated by spaces only (i.e. 00 AF 2E)", "Invalid data")
                            Return False
                        End If
                        Dim bytVal As Byte = ConvertToByte(hexVal)
                        byteList.Add(bytVal)
                    Catch ex As Exception
                        MessageBoxes.ShowError("Binary data must consist of hexadecimal numbers" & vbCrLf & "separated by spaces only (i.e. 00 AF 2E)", "Invalid data")
                        Return False
                    End Try
                Next
                Dim bytArr() As Byte
                If byteList.Count > 0 Then
                    ReDim Preserve bytArr(byteList.Count - 1)
                    Dim idx As Integer
                    For idx = 0 To bytArr.Length - 1
                        bytArr(idx) = byteList.Item(idx)
                    Next
                    dataObj = bytArr
                Else
                    dataObj = Nothing
                End If
            Case RegValType.REG_DWORD
                Try
                    ' CInt rejects non-numeric text and values outside the Int32 range, and it
                    ' rounds fractions, so "2.6" is stored as 3.
                    dataObj = CInt(dataText)
                Catch ex As Exception
                    MessageBoxes.ShowError(dataText & " is either not a valid number or is a number greater than 2147483647", "Invalid data")
                    Return False
                End Try
            Case RegValType.REG_MULTI_SZ
                ' Items are split on LF, and leftover CR is stripped, so both "a" & vbCrLf & "b"
                ' and "a" & vbLf & "b" (a Return typed into the box) give {"a", "b"}.
                Dim itemArr() As String = dataText.Split(New Char() {Microsoft.VisualBasic.ChrW(10)})
                Dim idx As Integer
                ' Any other line-break characters are removed as well, so no item keeps a stray
                ' CR.
                For idx = 0 To itemArr.Length - 1
                    itemArr(idx) = itemArr(idx).Replace(vbCr, "")
                    itemArr(idx) = itemArr(idx).Replace(vbLf, "")
                Next
                dataObj = itemArr
            Case Else
                dataObj = dataText
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Prefixing "&amp;H" makes CByte read the text as hex: "AF" gives 175, and a value over FF
    ''' cannot fit a Byte and throws.
    ''' </summary>
    Private Function ConvertToByte(ByVal hexVal As String) As Byte
        Return CByte("&H" & hexVal)
    End Function

    ''' <summary>
    ''' Each byte is padded to two hex digits and followed by a space, and the trailing space is
    ''' trimmed: {&amp;H0A, &amp;HFF} gives "0A FF", the same form IsDataValid parses back.
    ''' </summary>
    Private Function ConvertBytesToString(ByVal bytArr() As Byte) As String
        Dim bufStr As New StringBuilder
        Dim b As Byte
        For Each b In bytArr
            Dim val As String = Hex(b)
            If val.Length = 1 Then val = "0" & val
            bufStr.Append(val & " ")
        Next
        Return bufStr.ToString.Trim
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        ' Nothing tells GetRegKeyAction's caller that no action was chosen.
        rka = Nothing
        Close()
    End Sub

    ''' <summary>
    ''' Only WRITE takes data; the other actions clear and disable it, and the checks below then
    ''' reapply the value-name rules and the OK gate.
    ''' </summary>
    Private Sub actionCombo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles actionCombo.SelectedValueChanged
        If actionCombo.SelectedIndex = RegActionType.WRITE Then
            chkIncludeSubkeys.Visible = False
            editData.Enabled = True
            valueTypeCombo.Enabled = True
        Else
            chkIncludeSubkeys.Visible = True
            valueTypeCombo.Enabled = False
            editData.Enabled = False
            editData.Text = ""
        End If
        CheckValueTypeEnabled()
        CheckOKEnabled()
    End Sub
    ''' <summary>
    ''' With no value name the action targets the whole key, so the type resets to REG_SZ and
    ''' subkeys become selectable. A value name rules subkeys out.
    ''' </summary>
    Private Sub CheckValueTypeEnabled()
        If editValueName.Text.Trim.Length = 0 Then

            ' Reset value type combo, disable it
            valueTypeCombo.SelectedIndex = RegValType.REG_SZ
            valueTypeCombo.Enabled = False

            ' Enable include subkeys checkbox
            chkIncludeSubkeys.Enabled = True
        Else
            ' For READ and DELETE the type stays disabled even when a value name is given.
            If actionCombo.SelectedIndex = RegActionType.WRITE Then
                valueTypeCombo.Enabled = True
            End If

            ' Uncheck and disable includesubkeys checkbox
            chkIncludeSubkeys.Checked = False
            chkIncludeSubkeys.Enabled = False
        End If

    End Sub

    Private Sub editRegKey_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles editRegKey.KeyUp
        CheckOKEnabled()
    End Sub
    Private Sub CheckOKEnabled()
        ' OK needs only a key path and a chosen action; the value name and data may be empty.
        If editRegKey.Text.Length > 0 And actionCombo.Text.Length > 0 Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If
    End Sub

    Private Sub editRegKey_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles editRegKey.TextChanged
        CheckOKEnabled()
    End Sub
    Public Function GetRegKeyAction() As RegKeyAction
        Return rka
    End Function

    Private Sub editValueName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles editValueName.TextChanged
        CheckValueTypeEnabled()
    End Sub

    Private Sub valueTypeCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles valueTypeCombo.SelectedIndexChanged
        ' Only multi-string data accepts typed line breaks, which IsDataValid then splits into
        ' items.
        If valueTypeCombo.SelectedIndex = RegValType.REG_MULTI_SZ Then
            editData.AcceptsReturn = True
        Else
            editData.AcceptsReturn = False
        End If
    End Sub

    Private Sub RegKeyForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub actionCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles actionCombo.SelectedIndexChanged

    End Sub
End Class

''' <summary>
''' Holds one registry operation (a read, write or delete) as a hive, key path, optional value name,
''' value type, data and a subkey flag, and renders it as a one-line description. The constructor
''' fills every field; when omitted, the value name is empty, the type is REG_SZ, there is no data
''' and subkeys are excluded. Each property reads or replaces one field afterwards. ToString builds
''' its text in a fixed order: verb, hive, key, value name or "(default)", then "=" and typed data
''' for writes that carry data, then a subkey marker for reads and deletes.
''' </summary>
<Serializable()>
Public Class RegKeyAction
    Private action_type As RegActionType
    Private reg_hive As RegHive
    Private strRegkey As String
    Private strRegval As String
    Private regval_type As RegValType
    ''' <summary>
    ''' ToString expects a Byte array here for REG_BINARY and something enumerable as strings for
    ''' REG_MULTI_SZ; any other type is rendered through plain string conversion.
    ''' </summary>
    Private oData As Object
    ''' <summary>
    ''' Only shows up in ToString, and only for DELETE and READ actions.
    ''' </summary>
    Private bIncludeSubkeys As Boolean

    Public Sub New(ByVal action As RegActionType, ByVal hive As RegHive, ByVal key As String, _
             Optional ByVal val As String = "", Optional ByVal val_type As RegValType = RegValType.REG_SZ, _
             Optional ByVal data As Object = Nothing, Optional ByVal incSubkeys As Boolean = False)
        action_type = action
        reg_hive = hive
        strRegkey = key
        strRegval = val
        regval_type = val_type
        oData = data
        bIncludeSubkeys = incSubkeys
    End Sub

    Public Property [ActionType]() As RegActionType
        Get
            Return action_type
        End Get
        Set(ByVal Value As RegActionType)
            action_type = Value
        End Set
    End Property

    Public Property [IncludeSubkeys]() As Boolean
        Get
            Return bIncludeSubkeys
        End Get
        Set(ByVal Value As Boolean)
            bIncludeSubkeys = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' Starts as Nothing, which VB concatenation treats as empty, so an action outside the
        ' three cases leaves the text starting with the space.
        Dim rtnstr As String
        Select action_type
            Case RegActionType.DELETE
                rtnstr = "Delete"
            Case RegActionType.READ
                rtnstr = "Read"
            Case RegActionType.WRITE
                rtnstr = "Write"
        End Select
        rtnstr += " "
        Select reg_hive
            Case RegHive.HKCR
                rtnstr += "HKCR"
            Case RegHive.HKLM
                rtnstr += "HKLM"
            Case RegHive.HKU
                rtnstr += "HKU"
        End Select
        rtnstr += "\" + strRegkey
        ' An empty value name on a write with data shows as the default value, for example "Write
        ' HKLM\Software\X\(default)=abc". Reads, deletes and writes without data add nothing here.
        If Not strRegval = "" Then
            rtnstr += "\" + strRegval
        ElseIf action_type = RegActionType.WRITE And Not IsNothing(oData) Then
            rtnstr += "\(default)"
        End If

        ' For example, Write, HKLM, key "Software\X", value "Count", REG_DWORD and data 5 gives
        ' "Write HKLM\Software\X\Count=DWORD:5".
        If action_type = RegActionType.WRITE And Not IsNothing(oData) Then
            rtnstr += "="
            Select Case regval_type
                Case RegValType.REG_BINARY
                    rtnstr += "BIN:"
                    rtnstr &= ConvertBytesToString(CType(oData, Byte()))
                Case RegValType.REG_DWORD
                    rtnstr += "DWORD:"
                    rtnstr &= oData
                Case RegValType.REG_MULTI_SZ
                    rtnstr += "MULTI_SZ:"
                    ' Each string is followed by a space, so the multi-string text keeps a
                    ' trailing space.
                    For Each str As String In oData
                        rtnstr += str + " "
                    Next
                ' REG_SZ and every other type falls back to the data's own ToString.
                Case Else
                    rtnstr += oData.ToString
            End Select
        End If

        If (action_type = RegActionType.DELETE Or action_type = RegActionType.READ) And bIncludeSubkeys = True Then
            rtnstr += " [+SUBKEYS]"
        End If

        ' final cleanup
        rtnstr = rtnstr.Replace(vbNewLine, " ")

        Return rtnstr
    End Function

    Public Property [Hive]() As RegHive
        Get
            Return reg_hive
        End Get
        Set(ByVal Value As RegHive)
            reg_hive = Value
        End Set
    End Property

    Public Property [RegKey]() As String
        Get
            Return strRegkey
        End Get
        Set(ByVal Value As String)
            strRegkey = Value
        End Set
    End Property

    Public Property [RegVal]() As String
        Get
            Return strRegval
        End Get
        Set(ByVal Value As String)
            strRegval = Value
        End Set
    End Property

    Public Property [RegValType]() As RegValType
        Get
            Return regval_type
        End Get
        Set(ByVal Value As RegValType)
            regval_type = Value
        End Set
    End Property

    Public Property [Data]() As Object
        Get
            Return oData
        End Get
        Set(ByVal Value As Object)
            oData = Value
        End Set
    End Property

    ''' <summary>
    ''' Writes each byte as two uppercase hex digits separated by single spaces. For example, bytes
    ''' 10 and 255 give "A" and "FF" from Hex, padded to "0A FF". An empty array returns an empty
    ''' string.
    ''' </summary>
    Private Function ConvertBytesToString(ByVal bytArr As Byte()) As String
        Dim sBuilder As New System.Text.StringBuilder
        For Each bVal As Byte In bytArr
            Dim sHex As String = Hex(bVal)
            If sHex.Length = 1 Then sHex = "0" + sHex
            sBuilder.Append(sHex + " ")
        Next

        Return sBuilder.ToString.Trim
    End Function

End Class

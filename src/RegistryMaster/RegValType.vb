''' <summary>
''' Lists four value kinds, REG_SZ through REG_BINARY, valued 0 through 3 in declaration order.
''' </summary>
Public Enum RegValType
  REG_SZ
  REG_MULTI_SZ
  REG_DWORD
  REG_BINARY
End Enum

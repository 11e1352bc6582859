''' <summary>
''' Lists three hive choices, HKCR, HKLM and HKU, valued 0, 1 and 2 in order.
''' </summary>
Public Enum RegHive
  HKCR
  HKLM
  HKU
End Enum

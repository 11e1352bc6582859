''' <summary>
''' Reports whether a given key exactly equals any entry in a fixed private list of strings,
''' returning True at the first match and False when none match.
''' </summary>
Module BlockedKeys
   Private m_Keys() As String = {"wUFuu5p85duX9jofFD9JWqiTq0V`R$3<D#CI&Ig2", "Zxi4$QRph2tRVT1NCDI3s11_PJODBOwNS$pQP5Cq.", "tifKiIts<30NiYVEECWUh$FCan<X22g9s<t8H0QPE", "eqOCN<5z5=xrr@>|V_9:Q5.MHzE<Rg33IkeX<U`E+", "F`{paJ,}PwRk%_ui1KtZ=jCKgI1<IGD5lTW!ha`8}"}

   Public Function IsBlocked(ByVal key As String) As Boolean
      IsBlocked = False
      Dim a As String
      For Each a In m_Keys
         If key = a Then Return True
      Next
   End Function
End Module

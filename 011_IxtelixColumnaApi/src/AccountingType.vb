' COM-visible flag enumeration telling which accounting source an account or account range belongs
' to; None is 0.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.TextTranslation

<ComVisible(True)>
<Flags()>
<Guid("EF35E992-A3E2-4EF7-8CA1-7853521A916C")>
Public Enum AccountingType
<Description("Keine")> None = 0
<Description("Anbu")> Anbu = 1
<Description("Fibu")> Fibu = 2
<Description("Kore")> Kore = 4
End Enum

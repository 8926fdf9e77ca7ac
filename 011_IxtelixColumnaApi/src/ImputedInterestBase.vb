' Selects the value imputed interest is based on. The explicit values are 0 to 2, and each member
' has a TxDisplayName label.
Imports System.Runtime.InteropServices
Imports Ixtelix.TextTranslation

<ComVisible(True)>
<Guid("a63bcef7-5a48-48ad-9dd3-3607266ad055")>
Public Enum ImputedInterestBase

    <TxDisplayName(25, "", 37, 13, "Restwert")> Restwert = 0
    <TxDisplayName(25, "", 37, 14, "Abschreibungsausgangswert")> Abschreibungsausgangswert = 1
    <TxDisplayName(25, "", 200, 6, "Abschreibungsbetrag")> Abschreibungsbetrag = 2

End Enum

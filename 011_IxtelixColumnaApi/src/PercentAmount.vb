' Marks a value as a percentage or an amount. None is 0 and hidden by Browsable(False), Percent is
' 1 and Amount is 2.
Imports System.Runtime.InteropServices
Imports Ixtelix.TextTranslation
Imports System.ComponentModel


<ComVisible(True)>
<Guid("3c7662e4-6563-4411-bac5-43843a9ccde0")>
Public Enum PercentAmount

    <Browsable(False)> None

    <TxDisplayName(25, "", 105, 5, "Prozentual")> Percent
    <TxDisplayName(25, "", 225, 3, "Betrag")> Amount

End Enum

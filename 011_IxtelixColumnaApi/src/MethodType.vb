' Lists the depreciation methods. Values are implicit, from None = 0 to Manuell = 5, so inserting
' a member shifts every later value. None is hidden from browsers by Browsable(False).
Imports System.Runtime.InteropServices
Imports Ixtelix.TextTranslation
Imports System.ComponentModel

<ComVisible(True)>
<Guid("a6099443-772f-4c32-abcc-be06f564aaf4")>
Public Enum MethodType

    <Browsable(False)> None

    <TxDisplayName(25, "", 35, 8, "Lienear")> Linear

    <TxDisplayName(25, "", 105, 2, "Aritmetisch Degressiv")> ArithmetischDegressiv
    'Arithmetisch degressiv

    <TxDisplayName(25, "", 105, 3, "Geometrisch Degressiv")> GeometrischDegressiv
    'Geometrisch degressiv

    <TxDisplayName(25, "", 105, 4, "Progressiv")> Progressiv

    <TxDisplayName(25, "", 127, 13, "Manuell")> Manuell

End Enum

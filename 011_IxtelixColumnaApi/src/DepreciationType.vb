Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.TextTranslation

''' <summary>
''' Type of depreciation (in %, by amount, by duration...)
''' </summary>
<ComVisible(True)>
<Guid("5AD90552-D70E-4CC0-97D9-E9BBA91C4FE2")>
Public Enum DepreciationType
    ''' <summary>
    ''' First member, so None = 0 and is the enum's default. Browsable(False) hides it from
    ''' property lists.
    ''' </summary>
    <Browsable(False)>
    None

    ''' <summary>
    ''' The values are implicit (Percent 1, Amount 2, Duration 3). Inserting a member shifts
    ''' them.
    ''' </summary>
    <TxDisplayName(25, "", 105, 5, "Prozentual")>
    Percent

    <TxDisplayName(25, "", 105, 6, "Absolut")>
    Amount

    <TxDisplayName(25, "", 105, 7, "Nach Dauer")>
    Duration
End Enum

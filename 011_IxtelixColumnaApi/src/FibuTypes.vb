Imports Ixtelix.TextTranslation
Imports System.Runtime.InteropServices

''' <summary>
''' Represents the type of Fibu system (Sesam, Obolus, Multiwin...)
''' </summary>
<ComVisible(True)>
<Guid("175BC429-AD5C-4385-883B-BABB0EE368F5")>
Public Enum FibuTypes
    None
    Sesam
    Mirus
    WW
    ''' <summary>
    ''' Fixed at 5, so 4 is unused. Topal follows as 6, and the members above are 0 to 3.
    ''' </summary>
    Abacus = 5
    Topal
End Enum

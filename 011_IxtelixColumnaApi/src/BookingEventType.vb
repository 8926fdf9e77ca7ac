Imports System.Runtime.InteropServices

''' <summary>
''' Represents the type of accounting system (Column, Anbu...)
''' </summary>
<ComVisible(True)>
<Guid("7C47C299-FCE1-4D69-A53E-63C861CEBA93")>
Public Enum BookingEventType
    ''' <summary>
    ''' The values are implicit, 0 to 3 in this order. Reordering changes what COM callers see.
    ''' </summary>
    Anbu
    Fibu
    Kore
    Message
End Enum

''' <summary>
''' Values of Booking.BookingType (aere_typ): 3 value adjustment, 4 retirement (deletion).
''' </summary>
Public Enum BookingType
    Wertveränderung = 3
    Löschung = 4
End Enum

''' <summary>
''' The history bookings of an asset (the ones its AnbuHistKey, FibuHistKey and BebuHistKey name),
''' one box per ledger with date, amount and text bound for editing; a box without a booking is
''' disabled.
''' </summary>
Public Class ControlHistoryBooking

    Private _asset As Asset

    Public Property App As Application

    ''' <summary>
    ''' Set App first.
    ''' </summary>
    Public Property Asset As Asset
        Get
            Return _asset
        End Get
        Set(value As Asset)
            _asset = value
            AnbuHistBooking = HistBooking(value?.AnbuHistKey)
            FibuHistBooking = HistBooking(value?.FibuHistKey)
            BebuHistBooking = HistBooking(value?.BebuHistKey)
        End Set
    End Property

    Public Property AnbuHistBooking As Booking
        Get
            Return TryCast(AnbuBindingSource.DataSource, Booking)
        End Get
        Set(value As Booking)
            Bind(AnbuBindingSource, grpAnbu, value)
        End Set
    End Property

    Public Property FibuHistBooking As Booking
        Get
            Return TryCast(FibuBindingSource.DataSource, Booking)
        End Get
        Set(value As Booking)
            Bind(FibuBindingSource, grpFibu, value)
        End Set
    End Property

    Public Property BebuHistBooking As Booking
        Get
            Return TryCast(BebuBindingSource.DataSource, Booking)
        End Get
        Set(value As Booking)
            Bind(BebuBindingSource, grpBebu, value)
        End Set
    End Property

    Private Function HistBooking(key As String) As Booking
        If String.IsNullOrEmpty(key) Then Return Nothing
        Return App.Bookings.ItemByKey(key)
    End Function

    Private Shared Sub Bind(source As BindingSource, box As GroupBox, booking As Booking)
        If booking Is Nothing Then
            source.DataSource = GetType(Booking)
        Else
            source.DataSource = booking
        End If
        box.Enabled = booking IsNot Nothing
    End Sub

End Class

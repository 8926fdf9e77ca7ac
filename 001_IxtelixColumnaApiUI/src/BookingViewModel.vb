' Backs a window for recording value-change bookings on one asset: it shows the asset's existing
' value-change bookings from the application's booking collection, holds the input fields for a
' new booking and exposes commands to fill, book, delete and clear. BookOne builds one booking per
' accounting type, runs CheckDate and CheckResidualValues on it and saves it only when both pass;
' BookAll runs BookOne for Anbu, Fibu and Kore in turn. Editing the Anbu amount is copied into the
' Fibu and Kore fields unless NoAnbuCopy suppresses it once. After each save or delete,
' UpdateBookings refreshes the cached list.
Imports Ixtelix.Windows.Tools
Imports System.ComponentModel
Imports Ixtelix.Windows.Controls.Core
Imports System.Windows
Imports System.Windows.Input

Public Class BookingViewModel
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Raised by the TakeFromAccounting command; the view model does nothing more for it, so any
    ''' work belongs to the subscriber.
    ''' </summary>
    Public Event TakeFromAccountingClick()
    ''' <summary>
    ''' Raised by the CloseWindow command before the passed window, if any, is closed.
    ''' </summary>
    Public Event CloseWindowClick()

    Private ReadOnly _asset As Asset
    Private _bookings As IEnumerable(Of Booking)
    Private _selBooking As Booking
    Private _newBookingDate As DateTime
    Private _newBookingDesc As String
    Private _newBookingAnbu As Double
    Private _newBookingFibu As Double
    Private _newBookingKore As Double

    Public Sub New(app As Application, asset As Asset)
        If app Is Nothing Then
            Throw New ArgumentNullException(NameOf(app))
        End If
        ' App must be assigned before GetDefaultDate runs, because the default date is clamped to
        ' App's selected business year.
        _App = app
        _asset = asset
        _newBookingDate = GetDefaultDate()
    End Sub

    ''' <summary>
    ''' When True, the next NewBookingAnbu change is not copied into the Fibu and Kore fields;
    ''' OnPropertyChanged clears it again after skipping one copy.
    ''' </summary>
    Dim NoAnbuCopy As Boolean

    Public ReadOnly Property App As Application
    Public ReadOnly Property Asset As Asset
        Get
            Return _asset
        End Get
    End Property

    ''' <summary>
    ''' Built lazily as a filter over App.Bookings for this asset's value-change bookings and kept
    ''' until UpdateBookings sets it back to Nothing.
    ''' </summary>
    Public ReadOnly Property Bookings As IEnumerable(Of Booking)
        Get
            If _bookings Is Nothing Then
                _bookings = App.Bookings.Where(Function(itm) String.Equals(itm.AssetKey, Asset.Key) AndAlso
                                               itm.BookingType = BookingType.Wertveränderung)
            End If
            Return _bookings
        End Get
    End Property

    ''' <summary>
    ''' Like the other setters here, it raises PropertyChanged only when the value really differs,
    ''' so assigning an equal Anbu amount also never triggers the copy in OnPropertyChanged.
    ''' </summary>
    Public Property SelBooking As Booking
        Get
            Return _selBooking
        End Get
        Set(value As Booking)
            If Object.Equals(_selBooking, value) = False Then
                _selBooking = value
                OnPropertyChanged(NameOf(SelBooking))
            End If
        End Set
    End Property

    Public Property NewBookingDate As DateTime
        Get
            Return _newBookingDate
        End Get
        Set(value As DateTime)
            If Object.Equals(_newBookingDate, value) = False Then
                _newBookingDate = value
                OnPropertyChanged(NameOf(NewBookingDate))
            End If
        End Set
    End Property

    Public Property NewBookingDesc As String
        Get
            Return _newBookingDesc
        End Get
        Set(value As String)
            If Object.Equals(_newBookingDesc, value) = False Then
                _newBookingDesc = value
                OnPropertyChanged(NameOf(NewBookingDesc))
            End If
        End Set
    End Property

    Public Property NewBookingAnbu As Double
        Get
            Return _newBookingAnbu
        End Get
        Set(value As Double)
            If Object.Equals(_newBookingAnbu, value) = False Then
                _newBookingAnbu = value
                OnPropertyChanged(NameOf(NewBookingAnbu))
            End If
        End Set
    End Property

    Public Property NewBookingFibu As Double
        Get
            Return _newBookingFibu
        End Get
        Set(value As Double)
            If Object.Equals(_newBookingFibu, value) = False Then
                _newBookingFibu = value
                OnPropertyChanged(NameOf(NewBookingFibu))
            End If
        End Set
    End Property

    Public Property NewBookingKore As Double
        Get
            Return _newBookingKore
        End Get
        Set(value As Double)
            If Object.Equals(_newBookingKore, value) = False Then
                _newBookingKore = value
                OnPropertyChanged(NameOf(NewBookingKore))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Clamps today into the selected business year: before the year begins its start date is used,
    ''' after it ends its end date, otherwise today itself.
    ''' </summary>
    Public Function GetDefaultDate() As DateTime
        SetBusyState()
        Dim defaultDate As DateTime
        If Date.Today < App.SelectedBusinessYear.Beginning Then
            defaultDate = App.SelectedBusinessYear.Beginning
        ElseIf Date.Today > App.SelectedBusinessYear.Ending Then
            defaultDate = App.SelectedBusinessYear.Ending
        Else
            defaultDate = Date.Today
        End If
        Return defaultDate
    End Function

    ''' <summary>
    ''' Dropping the cache and notifying makes bindings read Bookings again, which rebuilds the
    ''' filter over the current state of the collection.
    ''' </summary>
    Public Sub UpdateBookings()
        _bookings = Nothing
        OnPropertyChanged(NameOf(Bookings))
    End Sub

    ''' <summary>
    ''' Rejects a date after the business-year end, or one not strictly later than the newest
    ''' booking of the same event type for this asset; value-change and deletion bookings are left
    ''' out of that comparison.
    ''' </summary>
    Private Function CheckDate(newItm As Booking, accType As AccountingType) As Boolean
        If newItm Is Nothing Then Return False

        SetBusyState()
        If newItm.DocumentDate > App.SelectedBusinessYear.Ending Then
            MessageBox.Show("Das Datum darf nicht später als das Ende des Geschäftsjahres sein.", "Wertveränderungen", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            Return False
        End If

        Dim lastDate = (From itm In App.Bookings
                        Where String.Equals(itm.AssetKey, Asset.Key) AndAlso Object.Equals(itm.EventType, Booking.AccountingTypeEventTypeConverter(accType)) AndAlso
                            itm.BookingType <> BookingType.Wertveränderung AndAlso itm.BookingType <> BookingType.Löschung
                        Order By itm.DocumentDate Descending Select itm.DocumentDate).FirstOrDefault

        ' With no such earlier booking, FirstOrDefault yields DateTime.MinValue and every date
        ' passes; if the last one falls on a given day, a new booking on that same day is refused
        ' and one on the next day is accepted.
        If newItm.DocumentDate <= lastDate Then
            ' Kore is shown to the user as Bebu, matching the wording of the residual-value
            ' messages.
            Dim str = If(accType = AccountingType.Kore, "Bebu", accType.ToString())
            MessageBox.Show(String.Format("Das Datum darf nicht früher als das Datum der letzen verbuchten {0}-Abschreibung sein.", str),
                            "Datumeingabe", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            Return False
        End If

        Return True
    End Function



#Region " Commands "

#Region " DeleteBooking "

    Dim _TakeFromAccounting As ICommand
    Dim _DeleteSelBooking As ICommand
    Dim _RestValue As ICommand
    Dim _BookOne As ICommand
    Dim _BookAll As ICommand
    Dim _CleanBookingFields As ICommand
    Dim _CloseWindow As ICommand

    Public ReadOnly Property TakeFromAccountingCommand As ICommand
        Get
            If _TakeFromAccounting Is Nothing Then
                _TakeFromAccounting = New RelayCommand(Sub() TakeFromAccounting, Function() True)
            End If
            Return _TakeFromAccounting
        End Get
    End Property

    Private Sub TakeFromAccounting()
        OnTakeFromAccountingClick()
    End Sub

    Public ReadOnly Property DeleteSelBookingCommand As ICommand
        Get
            If _DeleteSelBooking Is Nothing Then
                _DeleteSelBooking = New RelayCommand(Sub() DeleteSelBooking, Function() True)
            End If
            Return _DeleteSelBooking
        End Get
    End Property

    ''' <summary>
    ''' The booking is fetched again by key from App.Bookings before deletion; the list is refreshed
    ''' even when the user answers No.
    ''' </summary>
    Private Sub DeleteSelBooking()
        Dim itm As Booking
        SetBusyState()
        If SelBooking IsNot Nothing Then
            If MessageBox.Show(String.Format("Möchten Sie die selektierte Buchung ""{0}"" wirklich löschen?", SelBooking),
                               "Erfolgsneutrale Wertveränderungen", MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then
                itm = App.Bookings.ItemByKey(SelBooking.Key)
                If itm IsNot Nothing Then
                    itm.Delete()
                    App.Bookings.Save(False)
                End If
            End If
            UpdateBookings()
        End If
    End Sub

    Public ReadOnly Property RestValueCommand As ICommand
        Get
            If _RestValue Is Nothing Then
                ' The command parameter arrives as Object and is converted to AccountingType when
                ' passed to RestValue.
                _RestValue = New RelayCommand(Of Object)(Sub(accType) RestValue(accType), Function(a) True)
            End If
            Return _RestValue
        End Get
    End Property

    ''' <summary>
    ''' Fills the chosen amount field with the negated residual value, so booking it brings that
    ''' residual value to exactly zero. For Anbu the flag keeps the amount from being copied into
    ''' Fibu and Kore; for example, an Anbu residual of 800 puts -800 into the Anbu field only.
    ''' </summary>
    Private Sub RestValue(accType As AccountingType)
        If accType = AccountingType.None Then Return

        SetBusyState()
        Select Case accType
            Case AccountingType.Anbu
                NoAnbuCopy = True
                NewBookingAnbu = Asset.AnbuResidualValue * -1
                NoAnbuCopy = False
            Case AccountingType.Fibu
                NewBookingFibu = Asset.FibuResidualValue * -1
            Case AccountingType.Kore
                NewBookingKore = Asset.BebuResidualValue * -1
        End Select
    End Sub

    Public ReadOnly Property BookOneCommand As ICommand
        Get
            If _BookOne Is Nothing Then
                ' Can execute only while a non-blank description is entered, as checked by
                ' CanBookOne.
                _BookOne = New RelayCommand(Of Object)(Sub(accType) BookOne(accType), Function(a) CanBookOne)
            End If
            Return _BookOne
        End Get
    End Property

    Private Sub BookOne(accType As AccountingType)
        If accType = AccountingType.None Then Return

        SetBusyState()
        Dim amount As Double
        Select Case accType
            Case AccountingType.Anbu
                amount = NewBookingAnbu
            Case AccountingType.Fibu
                amount = NewBookingFibu
            Case AccountingType.Kore
                amount = NewBookingKore
        End Select
        ' For a Double, Nothing is 0, so a zero amount books nothing for this type; this is how
        ' BookAll skips any type whose field was left at zero.
        If amount = Nothing Then Return

        ' The date and the amount must be on newItm before CheckDate and CheckResidualValues
        ' run, because both read from it. If a check fails, the new booking is taken back out of
        ' the collection before the method returns, so it is never saved.
        Dim newItm = App.Bookings.AddNew
        newItm.AssetKey = Asset.Key
        newItm.BookingType = BookingType.Wertveränderung
        newItm.DocumentDate = NewBookingDate
        newItm.MutationDate = NewBookingDate
        newItm.Description = NewBookingDesc

        Select Case accType
            Case AccountingType.Anbu
                newItm.Anbu = amount
                If CheckDate(newItm, accType) = False Then newItm.Cancel() : Return
                If CheckResidualValues(newItm, accType, amount) = False Then newItm.Cancel() : Return
            Case AccountingType.Fibu
                newItm.Fibu = amount
                If CheckDate(newItm, accType) = False Then newItm.Cancel() : Return
                If CheckResidualValues(newItm, accType, amount) = False Then newItm.Cancel() : Return
            Case AccountingType.Kore
                newItm.Kore = amount
                If CheckDate(newItm, accType) = False Then newItm.Cancel() : Return
                If CheckResidualValues(newItm, accType, amount) = False Then newItm.Cancel() : Return
        End Select

        ' After a successful save the list is rebuilt and the new booking selected; if Save
        ' returns False nothing is refreshed.
        If newItm.Save(False) Then
            UpdateBookings()
            SelBooking = newItm
        End If
    End Sub

    Private Function CheckChangesInValue(booking As Booking, accType As AccountingType, bookingValue As Integer) As Boolean
        If booking Is Nothing Then Return False
        If Asset Is Nothing Then Return False

        SetBusyState()
        Dim eventType = Booking.AccountingTypeEventTypeConverter(accType)
        For Each depreciationPlan In Asset.ActiveDepreciationPlans(eventType)
            If booking.DocumentDate >= depreciationPlan.StartDate And booking.DocumentDate <= depreciationPlan.EndDate Then
                Dim periodEndDate = App.GetPeriodDate(depreciationPlan.Period, booking.DocumentDate)
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Adds the amount to the current residual value of the chosen type: a result below zero is
    ''' refused, exactly zero is allowed with a warning. Example: residual 1000 with amount -1200
    ''' gives -200 and fails; amount -1000 gives 0, shows the warning and passes.
    ''' </summary>
    Private Function CheckResidualValues(newItm As Booking, accType As AccountingType, amount As Double) As Boolean
        If newItm Is Nothing Then Return False

        SetBusyState()
        Dim msg As String = String.Empty
        Dim residualValue As Double
        Select Case accType
            Case AccountingType.Anbu
                residualValue = Asset.AnbuResidualValue
                msg = "Anbu"
            Case AccountingType.Fibu
                residualValue = Asset.FibuResidualValue
                msg = "Fibu"
            Case AccountingType.Kore
                residualValue = Asset.BebuResidualValue
                msg = "Bebu"
        End Select
        residualValue += amount

        If residualValue = 0 Then
            MessageBox.Show(String.Format("Mit dieser Wertveränderung wird gearde ein {0}-Restwert von Null erreicht. Die Anlage ist damit definitiv abgeschrieben.", msg),
                            "Wertveränderungen", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        ElseIf residualValue < 0 Then
            MessageBox.Show(String.Format("Mit dieser {0}-Wertveränderung würde der Wert von Null unterschritten!", msg),
                            String.Format("{0}-Wertveränderung", msg), MessageBoxButton.OK, MessageBoxImage.Exclamation)
            Return False
        End If
        Return True
    End Function

    Public ReadOnly Property BookAllCommand As ICommand
        Get
            If _BookAll Is Nothing Then
                ' Uses the same condition as CanBookOne: a non-blank description is required.
                _BookAll = New RelayCommand(Sub() BookAll, Function() Not String.IsNullOrWhiteSpace(NewBookingDesc))
            End If
            Return _BookAll
        End Get
    End Property

    ''' <summary>
    ''' Each type is checked and saved on its own, so one type can be booked while another is
    ''' refused by a check or skipped for a zero amount.
    ''' </summary>
    Private Sub BookAll()
        SetBusyState()
        BookOne(AccountingType.Anbu)
        BookOne(AccountingType.Fibu)
        BookOne(AccountingType.Kore)
    End Sub

    Private ReadOnly Property CanBookOne As Boolean
        Get
            Return Not String.IsNullOrWhiteSpace(NewBookingDesc)
        End Get
    End Property

    Public ReadOnly Property CleanBookingFieldsCommand As ICommand
        Get
            If _CleanBookingFields Is Nothing Then
                _CleanBookingFields = New RelayCommand(Sub() CleanBookingFields, Function() True)
            End If
            Return _CleanBookingFields
        End Get
    End Property

    ''' <summary>
    ''' Resets the inputs to their start state; clearing Anbu to 0 may first copy that 0 into Fibu
    ''' and Kore through OnPropertyChanged before those are cleared explicitly.
    ''' </summary>
    Private Sub CleanBookingFields()
        SetBusyState()
        NewBookingDate = GetDefaultDate()
        NewBookingDesc = String.Empty
        NewBookingAnbu = Nothing
        NewBookingFibu = Nothing
        NewBookingKore = Nothing
    End Sub

    Public ReadOnly Property CloseWindowCommand As ICommand
        Get
            If _CloseWindow Is Nothing Then
                ' A command parameter that is not a Window becomes Nothing, so only the
                ' CloseWindowClick event is raised.
                _CloseWindow = New RelayCommand(Of Object)(Sub(win) CloseWindow(TryCast(win, Window)), Function(win) True)
            End If
            Return _CloseWindow
        End Get
    End Property

    Private Sub CloseWindow(win As Window)
        OnCloseWindowClick()
        If win IsNot Nothing Then win.Close()
    End Sub

#End Region
#End Region

    Public Sub OnTakeFromAccountingClick()
        RaiseEvent TakeFromAccountingClick()
    End Sub

    Public Sub OnCloseWindowClick()
        RaiseEvent CloseWindowClick()
    End Sub

    ''' <summary>
    ''' Every NewBookingAnbu change is mirrored into NewBookingFibu and NewBookingKore unless
    ''' NoAnbuCopy is set, in which case the flag is cleared and the copy skipped once. Example:
    ''' entering 500 for Anbu sets Fibu and Kore to 500 too, while changing Fibu afterwards leaves
    ''' Anbu and Kore unchanged.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        Select Case propertyName
            Case NameOf(NewBookingAnbu)
                If NoAnbuCopy = False Then
                    NewBookingFibu = NewBookingAnbu
                    NewBookingKore = NewBookingAnbu
                Else
                    NoAnbuCopy = False
                End If
        End Select

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

End Class

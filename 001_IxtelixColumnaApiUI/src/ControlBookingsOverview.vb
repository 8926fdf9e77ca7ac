' A user control that lists one asset's bookings, filtered by a type letter picked with radio
' buttons and by a combo box choice, and sums them into totals. Setting Asset fills in the
' purchase price and checks the "F" radio button, which leads to ResetDataSource. ResetDataSource
' queries App.Bookings into a new Bookings list and assigns it to DataSource, whose setter totals
' the amounts into text boxes and formats them. App must be set before Asset, because the query
' reads App.Bookings. DataSource, DataMember, Position and initialization are passed through to
' BookingsBindingSource, which raises the change events.
Imports Ixtelix.Columna.Api
Imports System.ComponentModel

Public Class ControlBookingsOverview

    Private _type As String

    Private _app As Application

    Private _asset As Asset

    Public Sub New()
        InitializeComponent()
        ' Button captions are set here, after InitializeComponent, so they replace whatever text
        ' the designer gave.
        Button7.Text = "Speichern"
        Button8.Text = "Abschreibungsausgangswerte"
    End Sub

    Public Property App As Application
        Get
            Return _app
        End Get
        Set(ByVal value As Application)
            _app = value
        End Set
    End Property

    Public Property Asset As Asset
        Get
            Return _asset
        End Get
        Set(ByVal value As Asset)
            ' Assigning the same asset again does nothing, so the bookings are not reloaded.
            If Not Object.Equals(_asset, value) Then
                _asset = value
                TextBox20.Text = _asset.PurchasePrice
                ' Checking the button fires RadioButton4_CheckedChanged, which sets Type to "F"
                ' and reloads the bookings; when it is already checked, that is done here.
                If RadioButton4.Checked Then
                    Type = "F"
                    ResetDataSource()
                Else
                    RadioButton4.Checked = True
                End If
            End If
        End Set
    End Property

    Public Property Type As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            _type = value
        End Set
    End Property


    <Editor("System.Windows.Forms.Design.DataSourceListEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing"), _
     AttributeProvider(GetType(IListSource)), _
     RefreshProperties(RefreshProperties.Repaint)> _
    Public Property DataSource() As Object
        Get
            Return BookingsBindingSource.DataSource
        End Get

        Set(ByVal value As Object)
            ' Totals are recomputed only when a different source object is assigned. DataMember
            ' does not touch the totals.
            If Not Object.Equals(BookingsBindingSource.DataSource, value) Then
                BookingsBindingSource.DataSource = value
                OnDataSourceChanged()

                Dim wert1 As Double = 0
                Dim wert2 As Double = 0

                ' wert1 collects every booking that is not a Wertveränderung, and wert2 collects
                ' only Wertveränderung amounts. With no list, both stay 0.
                If Bookings IsNot Nothing Then
                    For Each b As Booking In Bookings
                        If Not (b.BookingType = BookingType.Wertveränderung) Then
                            wert1 = wert1 + b.Amount
                        ElseIf b.BookingType = BookingType.Wertveränderung Then
                            wert2 = wert2 + b.Amount
                        End If


                    Next
                End If

                TextBox21.Text = wert1
                TextBox22.Text = wert2
                ' Remaining value is the purchase price minus wert1 plus wert2. For example, a
                ' price of 1000, other bookings of 200 and 100, and a Wertveränderung of 50 give
                ' 1000 - 300 + 50 = 750.
                TextBox23.Text = (Asset.PurchasePrice - wert1 + wert2)
                ' FormatTbs converts the text back with CDbl, so all four boxes must hold numeric
                ' text at this point.
                Me.FormatTbs()
            End If
        End Set

    End Property

    <Editor("System.Windows.Forms.Design.DataMemberListEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing"), _
        DefaultValue("")> _
    Public Property DataMember() As String
        Get
            Return BookingsBindingSource.DataMember
        End Get
        Set(ByVal Value As String)
            If BookingsBindingSource.DataMember <> Value Then
                BookingsBindingSource.DataMember = Value
                OnDataMemberChanged()
            End If
        End Set
    End Property

    <Browsable(False), _
    Bindable(False), _
    DefaultValue(0), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Public Property Position() As Integer
        Get
            Return BookingsBindingSource.Position
        End Get
        Set(ByVal Value As Integer)
            BookingsBindingSource.Position = Value
        End Set
    End Property

    Protected Overridable Sub OnDataSourceChanged()
        RaiseEvent DataSourceChanged(Me, EventArgs.Empty)
    End Sub

    Public Event DataSourceChanged As EventHandler

    Protected Overridable Sub OnDataMemberChanged()
        RaiseEvent DataMemberChanged(Me, EventArgs.Empty)
    End Sub

    Public Event DataMemberChanged As EventHandler

    <Browsable(False), _
    Bindable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Private ReadOnly Property Bookings() As Bookings
        Get
            ' Before any list is bound, Nothing is returned and the totals loop in the DataSource
            ' setter is skipped.
            If BookingsBindingSource Is Nothing Then Return Nothing
            If BookingsBindingSource.DataSource Is Nothing Then Return Nothing
            If BookingsBindingSource.List Is Nothing Then Return Nothing

            Dim bms As BindingSource = BookingsBindingSource
            ' Follows chained BindingSources down to the Bookings list. Any other kind of list
            ' ends the search with Nothing.
            Do Until TypeOf bms.List Is Bookings

                If TypeOf bms.List Is BindingSource Then
                    bms = CType(bms.List, BindingSource)
                Else
                    Return Nothing
                End If
            Loop

            If Not TypeOf bms.List Is Bookings Then
                Return Nothing
            Else
                Return CType(bms.List, Bookings)
            End If
        End Get
    End Property

    Protected Overridable Sub OnPositionChanged()
        RaiseEvent PositionChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Re-raises the binding source's position change as this control's own PositionChanged event.
    ''' </summary>
    Private Sub BookingsBindingSource_PositionChanged(sender As Object, e As EventArgs) Handles BookingsBindingSource.PositionChanged
        OnPositionChanged()
    End Sub

    Public Event PositionChanged As EventHandler

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        CType(BookingsBindingSource, ISupportInitialize).BeginInit()
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
        CType(BookingsBindingSource, ISupportInitialize).EndInit()
    End Sub

    ''' <summary>
    ''' None of the three radio handlers checks the Checked state, so each also runs when its button
    ''' is being cleared. In every case it sets Type and reloads.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        Type = "C"
        ResetDataSource()
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        Type = "F"
        ResetDataSource()
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        Type = "B"
        ResetDataSource()
    End Sub

    ''' <summary>
    ''' Switching between the two booking views reloads with the current Type.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        ResetDataSource()
    End Sub

    Private Sub ResetDataSource()
        ' Both queries keep only bookings of the current asset whose converted event type equals
        ' Type. Index 0 keeps booking types 0, 1, Wertveränderung and Löschung, and index 1 keeps
        ' only type 5. Any other index, such as -1 with nothing selected, leaves DataSource
        ' unchanged.
        If ComboBox5.SelectedIndex = 0 Then
            DataSource = New Bookings(App, From b In App.Bookings Where b.AssetKey = _
                Asset.Key And Booking.ConvertEventType(b.EventType) = Type And (b.BookingType = 0 Or b.BookingType = 1 Or b.BookingType = BookingType.Wertveränderung Or b.BookingType = BookingType.Löschung))
        ElseIf ComboBox5.SelectedIndex = 1 Then
            DataSource = New Bookings(App, From b In App.Bookings Where b.AssetKey = _
                Asset.Key And Booking.ConvertEventType(b.EventType) = Type And (b.BookingType = 5))
        End If
    End Sub

    Private Sub FormatTbs()
        ' "#######.00" gives exactly two decimals and drops a leading zero, so 1234.5 becomes
        ' "1234.50" and 0.5 becomes ".50".
        TextBox20.Text = Format(CDbl(TextBox20.Text), "#######.00")
        TextBox21.Text = Format(CDbl(TextBox21.Text), "#######.00")
        TextBox22.Text = Format(CDbl(TextBox22.Text), "#######.00")
        TextBox23.Text = Format(CDbl(TextBox23.Text), "#######.00")
    End Sub

End Class

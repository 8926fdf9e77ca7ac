' Code-behind for a window that lists the accounting connections of the app's selected business
' year in a grid and edits them. Assigning FibuUI runs Initialize, which binds the grid, adds its
' columns and wires the event handlers. Choosing a row fills the number-range combo and the
' compaction control from that connection. Each edit, and each deletion, is written to the
' selected connection and saved straight away. Closing runs a validator and keeps the window open
' when the configuration fails it.
Imports System.ComponentModel
Imports System.Windows
Imports Ixtelix.Columna.Api
Imports Ixtelix.ThirdParty.PreInterface
Imports Ixtelix.ThirdParty.FibuInterface.ThirdParty.Fibu

Public Class FibuConnectionMangerWindow

    Private _fibuUI As FibuHandlerUI
    Public Property FibuUI As FibuHandlerUI
        Get
            Return _fibuUI
        End Get
        Set(ByVal value As FibuHandlerUI)
            _fibuUI = value
            ' Initialize runs on every assignment, so this property must be set after the XAML
            ' controls exist.
            Initialize()
        End Set
    End Property

    Private ReadOnly Property FibuConns As FibuConnections
        Get
            ' Read on each access, so it follows whichever business year is selected on the app at
            ' that moment.
            Return _fibuUI.App.SelectedBusinessYear.FibuConnections
        End Get
    End Property

    Private Property SelFibuConn As FibuConnection
        Get
            ' Nothing when no row is selected or the selected item is not a FibuConnection.
            Return TryCast(control.dgFibuConnection.SelectedItem, FibuConnection)
        End Get
        Set(value As FibuConnection)
            control.dgFibuConnection.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' Toggles only the controls that act on one selected connection; btn_new and btn_close stay
    ''' enabled.
    ''' </summary>
    Private Sub EnableButtons(ByVal active As Boolean)
        control.btn_password.IsEnabled = active
        control.btn_delete.IsEnabled = active
        control.cb_nr_kreis.IsEnabled = active
        control.control_verdichtung.IsEnabled = active
    End Sub

    Private Sub Initialize()
        EnableButtons(False)
        control.dgFibuConnection.ItemsSource = FibuConns

        With control.dgFibuConnection.Columns
            .Add(BasicUtility.CreateDateGridColumn("Mandant", "ConnectionInfo"))
            .Add(BasicUtility.CreateDateGridColumn("BeginnGJ", "DateFrom"))
            .Add(BasicUtility.CreateDateGridColumn("EndeGJ", "DateTo"))
            .Add(BasicUtility.CreateGridColumn("Nr.-Kreis", "NumberRange"))
        End With

        AddHandler control.cb_nr_kreis.SelectionChanged, AddressOf OnNrKreisSelectionChanged
        AddHandler control.dgFibuConnection.SelectionChanged, AddressOf OnGjahrSelectionChanged
        AddHandler control.control_verdichtung.SelectedOptionChanged, AddressOf OnVerdichtedOptionChanged

        AddHandler control.btn_new.Click, AddressOf ClickedAppend
        AddHandler control.btn_delete.Click, AddressOf ClickedDelete
        AddHandler control.btn_password.Click, AddressOf ClickedPassword
        AddHandler control.btn_close.Click, AddressOf ClickedClose

        ' The password button is shown only for DATEV.
        If _fibuUI.App.GetFibuType <> FibuApi.FibuType.DATEV Then
            control.btn_password.Visibility = System.Windows.Visibility.Collapsed
        End If

        ' Handlers are attached first because changing the selection raises the grid's
        ' SelectionChanged, which fills the combo and the compaction display; this preselects the
        ' only connection when there is exactly one.
        SelFibuConn = FibuConns.SingleOrDefault
    End Sub

    Private Sub ClickedAppend(ByVal sender As Object, e As System.Windows.RoutedEventArgs)
        _fibuUI.SetupManGjahr()
    End Sub

    Private Sub ClickedDelete(ByVal sender As Object, e As System.Windows.RoutedEventArgs)
        FibuConns.Remove(SelFibuConn)
        FibuConns.Save(False)
    End Sub

    Private Sub ClickedPassword(sender As Object, e As System.Windows.RoutedEventArgs)
    End Sub

    Private Sub ClickedClose(sender As Object, e As System.Windows.RoutedEventArgs)
        System.Windows.Window.GetWindow(Me).Close()
    End Sub

    Private Sub OnGjahrSelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs)
        EnableButtons(SelFibuConn IsNot Nothing)
        If SelFibuConn IsNot Nothing Then
            Dim list = _fibuUI.GetNrKreise

            If list IsNot Nothing Then
                ' The combo is rebuilt from the GetNrKreise names on each selection; when
                ' GetNrKreise returns Nothing, the previous entries stay.
                control.cb_nr_kreis.Items.Clear()
                For Each item In list
                    control.cb_nr_kreis.Items.Add(item.Name)
                Next
                ' This raises the combo's SelectionChanged, so OnNrKreisSelectionChanged writes
                ' the same range back and saves.
                control.cb_nr_kreis.SelectedItem = SelFibuConn.NumberRange
            End If
            ' Compacted is stored as an integer and cast to the VerdichtOption enum for display.
            control.control_verdichtung.DisplaySelectedOption(CType(SelFibuConn.Compacted, ThirdParty.PreInterface.VerdichtOption))
        Else
            control.cb_nr_kreis.Items.Clear()
        End If
    End Sub

    Private Sub OnNrKreisSelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs)
        ' Skips the empty selection raised when Items.Clear empties the combo.
        If control.cb_nr_kreis.SelectedItem IsNot Nothing Then
            Dim nrKreis = control.cb_nr_kreis.SelectedItem.ToString
            ' Relies on the combo having entries only while a grid row is selected, since
            ' OnGjahrSelectionChanged clears it otherwise.
            SelFibuConn.NumberRange = nrKreis
            FibuConns.Save(False)
        End If
    End Sub

    Private Sub OnVerdichtedOptionChanged(op As ThirdParty.PreInterface.VerdichtOption)
        If SelFibuConn IsNot Nothing Then
            ' Stores the enum's integer value, the reverse of the cast in OnGjahrSelectionChanged.
            SelFibuConn.Compacted = CInt(op)
            FibuConns.Save(False)
        End If
    End Sub

    Private Sub FibuConnectionMangerWindow_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        Dim validator As New FibuConnValidator(_fibuUI.App)
        Dim msg = ""
        ' Runs on every close attempt, including btn_close; msg becomes the dialog text when
        ' CheckAll3 returns False.
        If validator.CheckAll3(msg) Then
        Else
            MessageBox.Show(msg, "Ungültige Konfiguration")
            ' Cancelling keeps the window open so the configuration can be corrected.
            e.Cancel = True
        End If
    End Sub
End Class

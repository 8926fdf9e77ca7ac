' Exposes to COM a set of methods that open the program's WPF windows, each paired with a view
' model or data object taken from the shared App, and keeps a reference to each window opened.
' Modeless windows are opened through the common window manager and then enabled for keyboard
' input from a Windows Forms message loop. The activated-modules window is instead shown modally,
' and its outcome is returned as a code string. Dispose closes every window still referenced.
Imports System.Windows.Forms
Imports System.Windows.Forms.Integration
Imports Ixtelix.Common.UI
Imports Ixtelix.LicenseCheckManager
Imports Ixtelix.LicReader
Imports Ixtelix.Windows.Tools

''' <summary>
''' The fixed Guid and ProgId identify the class to COM clients; with ClassInterfaceType.None no
''' class interface is generated, so COM callers reach the members through IWindowManager.
''' </summary>
<System.Runtime.InteropServices.ProgId("Columna.WindowManager")>
<System.Runtime.InteropServices.Guid("EE889B56-3C3C-4EBE-8E49-E4FD0074782F")>
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)>
<System.Runtime.InteropServices.ComVisible(True)>
<System.Runtime.InteropServices.ComDefaultInterface(GetType(IWindowManager))>
Public Class WindowManager
    Implements IWindowManager
    Implements IDisposable

    ''' <summary>
    ''' Each field holds the last window opened by its matching method; opening again replaces the
    ''' reference, so Dispose closes only the most recent one.
    ''' </summary>
    Dim assetTreeWin As System.Windows.Window
    Dim locsWin As System.Windows.Window
    Dim orgUnitsWin As System.Windows.Window
    Dim activatedModulesWin As System.Windows.Window
    Dim clientWin As System.Windows.Window
    Dim busYearWin As System.Windows.Window
    Dim licenseInformationWin As System.Windows.Window

    ''' <summary>
    ''' Must be set before any open method is called, since each one passes App to a window's data
    ''' object or reads members from it.
    ''' </summary>
    Property App As Application Implements IWindowManager.App

    Public Sub OpenAssetTreeWindow() Implements IWindowManager.OpenAssetTreeWindow
        Me.assetTreeWin = Ixtelix.Common.UI.WindowManager.OpenWindow(Of AssetTreeWindow)(New AssetTreeViewModel(Me.App), False, "", Nothing, False)
        ' Routes keyboard messages from a Windows Forms message loop to this modeless WPF window;
        ' without it, key input may not reach the window.
        ElementHost.EnableModelessKeyboardInterop(Me.assetTreeWin)
    End Sub

    Public Sub UpdateTreeSort() Implements IWindowManager.UpdateTreeSort
        ' The wait cursor covers the re-sort that App performs between these two calls.
        UIHelper.SetWaitCursor()
        Me.App.UpdateTreeSort()
        UIHelper.RemoveWaitCursor()
    End Sub

    Public Sub OpenLocationsWindow() Implements IWindowManager.OpenLocationsWindow
        Me.locsWin = Ixtelix.Common.UI.WindowManager.OpenWindow(Of LocationsWindow)(New LocsAndOrgUnitsViewModel(Me.App), False, "", Nothing, False)
        ElementHost.EnableModelessKeyboardInterop(Me.locsWin)
    End Sub

    Public Sub OpenOrgUnitsWindow() Implements IWindowManager.OpenOrgUnitsWindow
        Me.orgUnitsWin = Ixtelix.Common.UI.WindowManager.OpenWindow(Of OrgUnitsWindow)(New LocsAndOrgUnitsViewModel(Me.App), False, "", Nothing, False)
        ElementHost.EnableModelessKeyboardInterop(Me.orgUnitsWin)
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the window closes. A Cancel result returns an empty string; any
    ''' other result returns App's current activated module code.
    ''' </summary>
    Public Function OpenActivatedModulesWindow(Optional adminMode As Boolean = False) As String Implements IWindowManager.OpenActivatedModulesWindow
        Me.activatedModulesWin = New ActivatedLicensesWindow()
        Dim avm As New ActivatedLicensesViewModel(Me.App.ActivableModules,
                                                Me.App.LicCheckManager,
                                                Me.App.LicReaderManager,
                                                adminMode,
                                                Me.App.IsViewOnly,
                                                False)
        Me.activatedModulesWin.DataContext = avm
        Me.activatedModulesWin.ShowDialog()
        If avm.DialogResult = ActivatedLicensesDialogResult.Cancel Then
            Return ""
        Else
            Return Me.App.GetActivatedModuleCode
        End If
    End Function

    Public Sub OpenClientWindow() Implements IWindowManager.OpenClientWindow
        Me.clientWin = Ixtelix.Common.UI.WindowManager.OpenWindow(Of WindowClient)(New ViewModelClient(Me.App), False, "", Nothing, True)
        ElementHost.EnableModelessKeyboardInterop(Me.clientWin)
    End Sub

    Public Sub OpenBusinessYearsWindow() Implements IWindowManager.OpenBusinessYearsWindow
        Me.busYearWin = Ixtelix.Common.UI.WindowManager.OpenWindow(Of WindowBusinessYears)(New ViewModelBusinessYear(Me.App), False, "", Nothing, True)
        ElementHost.EnableModelessKeyboardInterop(Me.busYearWin)
    End Sub

    Public Sub OpenLicenseInformationWindow() Implements IWindowManager.OpenLicenseInformationWindow
        ' Unlike the other windows, this one gets App's license reader manager as its data object,
        ' not a view model wrapping App.
        Me.licenseInformationWin = Ixtelix.Common.UI.WindowManager.OpenWindow(Of LicenseDetailsWindow)(Me.App.LicReaderManager, False, "", Nothing, False)
        ElementHost.EnableModelessKeyboardInterop(Me.licenseInformationWin)
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Dient zur Erkennung redundanter Aufrufe.

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only the first call closes windows; each field is cleared after closing, so this object
        ' never closes the same window twice.
        If Not Me.disposedValue Then
            If disposing Then
                If Me.assetTreeWin IsNot Nothing Then
                    Me.assetTreeWin.Close()
                    Me.assetTreeWin = Nothing
                End If
                If Me.locsWin IsNot Nothing Then
                    Me.locsWin.Close()
                    Me.locsWin = Nothing
                End If
                If Me.orgUnitsWin IsNot Nothing Then
                    Me.orgUnitsWin.Close()
                    Me.orgUnitsWin = Nothing
                End If
                If Me.activatedModulesWin IsNot Nothing Then
                    Me.activatedModulesWin.Close()
                    Me.activatedModulesWin = Nothing
                End If
                If Me.licenseInformationWin IsNot Nothing Then
                    Me.licenseInformationWin.Close()
                    Me.licenseInformationWin = Nothing
                End If
                If Me.clientWin IsNot Nothing Then
                    Me.clientWin.Close()
                    Me.clientWin = Nothing
                End If
                If Me.busYearWin IsNot Nothing Then
                    Me.busYearWin.Close()
                    Me.busYearWin = Nothing
                End If
            End If

        End If
        ' Set even when disposing is False, so any later call does nothing.
        Me.disposedValue = True
    End Sub

    ' Diesen Code hinzufügen, um das Dispose-Muster richtig zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie oben in Dispose(disposing As Boolean) Bereinigungscode ein.
        Dispose(True)
    End Sub

#End Region

End Class

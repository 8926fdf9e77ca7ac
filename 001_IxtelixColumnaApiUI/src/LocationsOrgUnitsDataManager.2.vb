Option Explicit On
Option Strict On
Option Infer On

Imports Ixtelix.Data
Imports Ixtelix.Windows.Tools
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Markup
Imports Ixtelix.Common.model


Partial Public Class LocationsOrgUnitsDataManager

    Private _app As Application

#Region " Constructor "

    Public Sub New(app As Application)
        _app = app
    End Sub

#End Region


    ''' <summary>
    ''' Not on the COM interface. Every call opens another window with no reuse check. The title and
    ''' Tag come from _app, while the owner comes from the argument.
    ''' </summary>
    Public Sub OpenContactTypesWindow(app As Application)
        Dim win = New ContactTypesWindow With {
            .Title = _app.GetLabel("Kontaktarten"),
            .Owner = app.MainWindow,
            .Tag = _app
            }
        win.Show()
    End Sub

End Class

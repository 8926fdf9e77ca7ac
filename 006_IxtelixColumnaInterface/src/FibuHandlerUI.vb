' Adds the dialog-driven actions on top of FibuHandler: each setup step lets the query run its own
' setup and then writes the result back into Columna.
Imports System.Windows
Imports Ixtelix.Columna.Api
Imports Ixtelix.ThirdParty.PreInterface

Public Class FibuHandlerUI
    Inherits FibuHandler

    Public Sub New(app As Api.Application, fibuType As Integer)
        MyBase.New(app, fibuType)
    End Sub

    Public Sub SetupBaseConnection()
        Denormalizer.SetupBaseConnection()
        WriteBaseConnection()
    End Sub

    Public Sub SetupManGjahr()
        ' Nothing is written back when the setup returns False.
        If Denormalizer.SetupManGjahr() Then
            WriteBaseConnection()
            WriteAdvancedConnection()
        End If
    End Sub

    Public Sub OpenConnectionManger()
        Dim wind As New FibuConnectionMangerWindow() With {
            .FibuUI = Me
        }
        wind.Show()
    End Sub

    Public Sub OpenImportPoolAccDialog()
        ' Each result is {imported, updated}; cost centers are imported before accounts.
        Dim cstImportedCounter = ImportKostenstellen()
        Dim accImportedCounter = ImportKontos()

        Dim msg = BasicUtility.FormatString(
            "Konten: importiert {0} aktualisiert {1} \nKostenstellen: importiert {2} aktualisiert {3}",
            accImportedCounter(0), accImportedCounter(1), cstImportedCounter(0), cstImportedCounter(1))
        MessageBox.Show(msg, "Importstatus")
    End Sub
End Class

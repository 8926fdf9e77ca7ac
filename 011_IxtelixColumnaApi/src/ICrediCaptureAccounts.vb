' Declares the COM-visible collection of these accounts. Every lookup except the positional Item
' takes a String, matching the String Key and Id of each account.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Speichert die Konten nach denen in der Fibu die OP gesucht werden.
''' Tabelle: CrediCaptureAccounts
''' </summary>
<ComVisible(True)>
<Guid("620DAFB7-297B-4A0D-A3F9-D0C858C51CBA")>
<Description("Tabelle: CrediCaptureAccounts. Speichert die Konten nach denen in der Fibu die OP gesucht werden.")>
Public Interface ICrediCaptureAccounts

#Region "Properties"

    ''' <summary>
    ''' The default lookup is by Key, and ItemById and ItemByUk both take the account number, so
    ''' either member reaches the same account by its number.
    ''' </summary>
    Default ReadOnly Property ItemByKey(key As String) As CrediCaptureAccount
    ReadOnly Property ItemById(id As String) As CrediCaptureAccount
    Function FindByName(name As String) As CrediCaptureAccount
    ReadOnly Property Item(index As Integer) As CrediCaptureAccount
    ReadOnly Property Count() As Integer

    ReadOnly Property Application As Application

#End Region

#Region "Methods"

    Sub Add(crediCaptureAccount As CrediCaptureAccount)
    Sub Remove(crediCaptureAccount As CrediCaptureAccount)
    Function ItemByPk(pkValue As String) As CrediCaptureAccount
    Function ItemByUk(id As String) As CrediCaptureAccount

    Sub Requery()
    Function Save() As Boolean

    Overloads Function GetEnumerator() As IEnumerator

#End Region

End Interface

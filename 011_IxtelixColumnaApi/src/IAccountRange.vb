' Declares COM-visible contracts for account number ranges and for their collection. An
' IAccountRange bounds account numbers from AccNbrFrom to AccNbrTo and tags them with an account
' type, a subtype and an accounting type; its Key and Id are read-only. IAccountRanges, noted as
' table anl_kb, returns AccountRange items by position, by primary key or by Id. It also exposes
' Requery and Save, and Save reports its outcome as a Boolean.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.Common.UI
Imports Ixtelix.TextTranslation

<ComVisible(True)>
<Guid("F89FB32A-A87E-43F0-94DA-162A8B0CB7ED")>
Public Interface IAccountRange

    <DisplayName("Key")>
    <Description("Feld: akb_key. 12_12_564")>
    ReadOnly Property Key As String

    <DisplayName("Nummer")>
    <Description("Feld: akb_num. 54")>
    ReadOnly Property Id As Integer

    <DisplayName("Von Kontonummer")>
    <Description("Feld: akb_von. 2")>
    Property AccNbrFrom As String ' String aus Performancegründen und wegen Vergleichstest

    <DisplayName("Bis Kontonummer")>
    <Description("Feld: akb_bis. 1300")>
    Property AccNbrTo As String

    <DisplayName("Kontenart-Nummer")>
    <Description("Feld: akb_kar. 30 [dkar_kar]")>
    Property Type As AccountTypes

    <DisplayName("Kostenstelle-Nummer")>
    <Description("Feld: akb_kos. 30 [dkos_kos]")>
    Property SubType As AccountSubTypes

    <DisplayName("Für welchen Import?")>
    <Description("Feld: akb_sou. ""1=Obolus; 2=Fibu""")>
    Property AccountingType As AccountingType


    ReadOnly Property Application As Application
End Interface

<ComVisible(True)>
<Guid("720F6585-C547-496D-8374-D7AA8E90D115")>
<Description("Tabelle: anl_kb")>
Public Interface IAccountRanges

    ''' <summary>
    ''' Default indexer, so a caller can write ranges(i) without naming Item.
    ''' </summary>
    Default ReadOnly Property Item(ByVal index As Integer) As AccountRange
    ReadOnly Property Count As Integer
    ReadOnly Property Application As Application

    Sub Add(ByVal accountRange As AccountRange)
    Sub Remove(ByVal accountRange As AccountRange)
    Function ItemByPk(ByVal pkValue As Integer) As AccountRange
    Function ItemByUk(ByVal id As Integer) As AccountRange
    Sub Requery()
    Function Save() As Boolean
    ''' <summary>
    ''' Declaring GetEnumerator lets a VB For Each iterate the collection through the enumerator
    ''' pattern.
    ''' </summary>
    Function GetEnumerator() As IEnumerator
End Interface

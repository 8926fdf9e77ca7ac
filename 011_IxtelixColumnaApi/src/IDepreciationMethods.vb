' Declares the COM-visible collection of depreciation methods, which callers can search by id,
' name, string key or position, and change, reload and save as a set.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Tabellen-Inhalt von Abschreibungsmethoden
''' Tabelle: anl_abs
''' </summary>
<ComVisible(True)>
<Guid("D18A39FA-70DC-4F87-A8F7-57E38FDD9289")>
<Description("Tabelle: anl_abs")>
Public Interface IDepreciationMethods

#Region "Properties"

    ''' <summary>
    ''' The default property takes the id and Item takes the position, both as Integer. FindByKey
    ''' takes a string key such as 12_23, whereas ItemByPk takes an Integer.
    ''' </summary>
    Default ReadOnly Property ItemById(id As Integer) As DepreciationMethod
    Function FindByName(name As String) As DepreciationMethod
    Function FindByKey(key As String) As DepreciationMethod
    ReadOnly Property Item(index As Integer) As DepreciationMethod
    ReadOnly Property Count() As Integer

    ReadOnly Property Application As Application

#End Region

#Region "Methods"


    Sub Add(depreciationMethod As DepreciationMethod)

    Sub Remove(depreciationMethod As DepreciationMethod)

    Function ItemByPk(pkValue As Integer) As DepreciationMethod

    Function ItemByUk(id As Integer) As DepreciationMethod

    Sub Requery()

    Function Save() As Boolean

    Overloads Function GetEnumerator() As IEnumerator

#End Region

End Interface

' Declares the COM-visible collection of business years, which callers can search by key, id,
' position or date, and change, reload and save as a set.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' List für InterfaceByKey
''' 
''' </summary>
<ComVisible(True)>
<Guid("11059FDF-8E3A-452A-A386-94B1E301C572")>
<Description("Tabelle: anl_ges")>
Public Interface IBusinessYears


#Region "Properties"


    ''' <summary>
    ''' The default property takes a string key such as 12_564, while Item takes a position.
    ''' </summary>
    Default ReadOnly Property ItemByKey(key As String) As BusinessYear


    ReadOnly Property ItemById(id As Integer) As BusinessYear


    ''' <summary>
    ''' FinByDate searches by a date instead of an id, which suits years like the sample 08.02.1997
    ''' to 07.02.1998 that cross a calendar year.
    ''' </summary>
    Function FinByDate(searchDate As Date) As BusinessYear


    ReadOnly Property Item(index As Integer) As BusinessYear


    ReadOnly Property Count() As Integer

    ReadOnly Property Application As Application

#End Region


#Region "Methods"


    Sub Add(businessYear As BusinessYear)


    Sub Remove(businessYear As BusinessYear)


    Function ItemByPk(pkValue As Integer) As BusinessYear


    Function ItemByUk(id As Integer) As BusinessYear

    Sub Requery()


    Function Save() As Boolean


    Overloads Function GetEnumerator() As IEnumerator

#End Region

End Interface

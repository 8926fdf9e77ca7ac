' Declares the COM-visible collection of asset nodes. It offers lookups by id, index, primary key,
' id plus type, name and key, along with Add, Remove, Requery and Save.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

#Region "Interface IAssets"

''' <summary>
''' Collection mit allen Anlagen
''' </summary>
<ComVisible(True)>
<Guid("4FCD2E9F-8F87-427A-AF6B-338A3F6BA7C4")>
<Description("Tabelle: anl_str")>
Public Interface IAssets

    ''' <summary>
    ''' This is the Default member, so assets(5) means ItemById(5), not Item(5); positional access
    ''' must call Item explicitly.
    ''' </summary>
    Default ReadOnly Property ItemById(id As Integer) As Asset

    Function FindByName(name As String) As Asset

    Function FindByKey(name As String) As Asset

    ReadOnly Property Item(index As Integer) As Asset

    ReadOnly Property Count As Integer

    ReadOnly Property Application As Application

    Sub Add(asset As Asset)

    Sub Remove(asset As Asset)

    Function ItemByPk(pkValue As Integer) As Asset

    Function ItemByUk(id As Integer, type As Integer) As Asset

    Sub Requery()

    Function Save() As Boolean

    Function GetEnumerator() As System.Collections.IEnumerator

End Interface

#End Region

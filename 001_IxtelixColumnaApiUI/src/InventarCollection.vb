''' <summary>
''' Holds a list of InventarItem objects behind a settable Items property; assigning Items replaces
''' the list reference outright.
''' </summary>
Public Class InventarCollection

#Region " Private Members "

    Private _items As New List(Of InventarItem)

#End Region


#Region " Properties "

    Public Property Items() As List(Of InventarItem)
        Get
            Return _items
        End Get
        Set(ByVal value As List(Of InventarItem))
            _items = value
        End Set
    End Property

#End Region


End Class

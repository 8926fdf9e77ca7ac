' Holds a key and a display name, both required to be non-null, and exposes them to combo box
' binding through IComboBoxSource.
Imports Ixtelix.Core

Public Class FilterItem
    Implements IComboBoxSource

    Public Sub New(key As String, name As String)
        If key Is Nothing Then Throw New ArgumentNullException("key")
        If name Is Nothing Then Throw New ArgumentNullException("name")
        Me._Key = key
        Me._Name = name
    End Sub

    Private _Key As String
    Public ReadOnly Property Key() As String
        Get
            Return Me._Key
        End Get
    End Property

    Private _Name As String
    Public ReadOnly Property Name() As String
        Get
            Return Me._Name
        End Get
    End Property

    Public ReadOnly Property CboDisplayMember As String Implements IComboBoxSource.CboDisplayMember
        Get
            Return Me.Name
        End Get
    End Property

    Public ReadOnly Property CboValueMember As Object Implements IComboBoxSource.CboValueMember
        Get
            ' The item itself is the value member, so a selected entry gives back the whole object
            ' with both Key and Name rather than only the key string.
            Return Me
        End Get
    End Property

End Class

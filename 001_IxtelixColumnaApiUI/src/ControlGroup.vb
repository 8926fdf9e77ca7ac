''' <summary>
''' Exposes the Group bound to GroupBindingSource as CurrentGroup, so callers can read or replace
''' the bound object.
''' </summary>
Public Class ControlGroup

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property CurrentGroup As Group
        Get
            ' Yields Nothing while the source holds only the Group type, because TryCast of a Type
            ' to Group fails.
            Return TryCast(Me.GroupBindingSource.DataSource, Group)
        End Get
        Set(value As Group)
            If value Is Nothing Then
                ' Binding to the type keeps Group's schema with no item, rather than leaving the
                ' source without a data source.
                Me.GroupBindingSource.DataSource = GetType(Group)
            Else
                GroupBindingSource.DataSource = value
            End If
        End Set
    End Property

End Class

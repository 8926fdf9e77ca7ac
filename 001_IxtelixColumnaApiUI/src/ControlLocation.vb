Imports Ixtelix.Columna.Dal

Public Class ControlLocation

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Gets or sets the currently edited location.
    ''' </summary>
    ''' <value>A location object.</value>
    ''' <remarks>When setting the location to nothing the binding source is bound to the data type Location.</remarks>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.Bindable(True), _
     System.ComponentModel.DesignerSerializationVisibility( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property CurrentLocation() As Location
        Get
            ' While no location is set the data source holds the Location type, so TryCast returns
            ' Nothing instead of failing.
            Return TryCast(LocationBindingSource.DataSource, Location)
        End Get
        Set(ByVal value As Location)
            'Set the binding source data source to the type Location when the value is set to nothing.
            If value Is Nothing Then
                ' Binding the type keeps the Name property known to the TextBox binding while no
                ' record is edited.
                LocationBindingSource.DataSource = GetType(Location)
            Else
                ' The TextBox writes into this object on every keystroke.
                LocationBindingSource.DataSource = value
            End If
        End Set
    End Property
End Class

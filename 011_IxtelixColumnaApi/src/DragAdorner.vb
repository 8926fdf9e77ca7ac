Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Documents

'See also: docs.microsoft.com/en-us/previous-versions/ms743686(v%3Dvs.110)

Public Class DragAdorner
    Inherits Adorner


    Private ReadOnly _child As UIElement
    Private _offset As Point

    ''' <summary>
    ''' Initializes a new instance of the <see cref="DragAdorner"/> class.
    ''' </summary>
    ''' <param name="adornedElement">The element being adorned.</param>
    ''' <param name="adornment">The adorning visual.</param>
    Public Sub New(ByVal adornedElement As UIElement, ByVal adornment As UIElement)
        ' The child has to be added as both a visual and a logical child. Otherwise WPF
        ' neither renders it nor passes it inherited properties and resources.
        MyBase.New(adornedElement)

        Me._child = adornment
        MyBase.AddVisualChild(Me._child)
        MyBase.AddLogicalChild(Me._child)
    End Sub

    ''' <summary>
    ''' Gets the number of visual child elements within this element.
    ''' </summary>
    ''' <returns>The number of visual child elements for this element.</returns>
    Protected Overrides ReadOnly Property VisualChildrenCount As Integer
        Get
            ' Must stay in line with GetVisualChild, which has exactly one child to return.
            Return 1
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the location of the adorner as a <see cref="Point"/>.
    ''' </summary>
    ''' <value>The offset.</value>
    Public Property Offset As Point
        Get
            Return Me._offset
        End Get
        Set(ByVal value As Point)
            ' Every write shifts X right by 20. Setting (100, 50) stores (120, 50), so reading
            ' Offset and writing it back moves the adorner another 20.
            value.X += 20
            Me._offset = value
            ' Only the arrange pass is invalidated, because moving does not change the child's
            ' size.
            MyBase.InvalidateArrange()
        End Set
    End Property

    ''' <summary>
    ''' Implements any custom measuring behavior for the adorner.
    ''' </summary>
    ''' <param name="constraint">A size to constrain the adorner to.</param>
    ''' <returns>A <see cref="Size"/> object representing the amount of layout space needed by the adorner.</returns>
    Protected Overrides Function MeasureOverride(ByVal constraint As Size) As Size
        Me._child.Measure(constraint)
        ' The adorner asks for exactly the size its child wants.
        Return Me._child.DesiredSize
    End Function

    ''' <summary>
    ''' When overridden in a derived class, positions child elements and determines a size for a <see cref="T:System.Windows.FrameworkElement"/> derived class.
    ''' </summary>
    ''' <param name="finalSize">The final area within the parent that this element should use to arrange itself and its children.</param>
    ''' <returns>The actual size used.</returns>
    Protected Overrides Function ArrangeOverride(ByVal finalSize As Size) As Size
        ' The child is placed at the stored offset, which already includes the 20 added to X.
        Me._child.Arrange(New Rect(Me._offset, finalSize))
        Return finalSize
    End Function

    ''' <summary>
    ''' Overrides <see cref="M:System.Windows.Media.Visual.GetVisualChild(System.Int32)"/>, and returns a child at the specified index from a collection of child elements.
    ''' </summary>
    ''' <returns>The requested child element. This should not return null; if the provided index is out of range, an exception is thrown.</returns>
    ''' <param name="index">The zero-based index of the requested child element in the collection.</param>
    Protected Overrides Function GetVisualChild(ByVal index As Integer) As Visual
        ' Only index 0 is valid, since VisualChildrenCount is 1.
        Return Me._child
    End Function
End Class

Public Class ControlAssetDescription

    Public Property Asset As Asset
        Get
            If AssetBindingSource.DataSource Is Nothing Then
                Return Nothing
            End If
            ' The Type placeholder set below reads back as Nothing, not as a cast error.
            If TypeOf AssetBindingSource.DataSource Is Asset = False Then
                Return Nothing
            End If
            Return DirectCast(AssetBindingSource.DataSource, Asset)
        End Get
        Set(ByVal v As Asset)
            If v Is Nothing Then
                ' Resetting to the Asset type keeps the Description binding valid with no item
                ' shown.
                AssetBindingSource.DataSource = GetType(Asset)
                Exit Property
            End If
            If Equals(v, AssetBindingSource.DataSource) Then
            Else
                AssetBindingSource.DataSource = v
            End If
        End Set
    End Property

    ''' <summary>
    ''' Runs before the binding validates the text: it is written back only once the user has typed
    ''' into it, so an empty description stays empty.
    ''' </summary>
    Private Sub TextBox1_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox1.Validating
        TextBox1.DataBindings(0).DataSourceUpdateMode = If(TextBox1.Modified, DataSourceUpdateMode.OnValidation, DataSourceUpdateMode.Never)
    End Sub

End Class

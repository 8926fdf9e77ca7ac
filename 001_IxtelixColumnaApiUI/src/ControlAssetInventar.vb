' User control that keeps an application reference and an asset key handed in by its host. Its
' constructor builds the designer controls first, then sets the product number and file name
' suffix on Ixtelix.TextTranslation.GetLabelsMessages.
Imports Ixtelix.Windows.Tools
Public Class ControlAssetInventar
    Private _app As Application
    Private _assetKey As String
    Public Sub New()
        Me.InitializeComponent()
        Ixtelix.TextTranslation.GetLabelsMessages.ProductNumber = 25
        Ixtelix.TextTranslation.GetLabelsMessages.FileNameSuffix = ""
    End Sub

    Public Property App As Application
        Get
            Return _app
        End Get
        Set(value As Application)
            _app = value
        End Set
    End Property

    Public Property AssetKey As String
        Get
            Return _assetKey
        End Get
        Set(value As String)
            _assetKey = value
            ' In Visual Basic, Nothing compares equal to an empty string here, so an unset key and
            ' "" take the same branch.
            If _assetKey = "" Then
            Else
            End If
        End Set
    End Property

    Private Sub DataGridView4_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellEndEdit
       
    End Sub
End Class

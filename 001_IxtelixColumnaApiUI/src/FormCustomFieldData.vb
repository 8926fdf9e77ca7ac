Imports Ixtelix.Utilities.PositionSaver

Public Class FormCustomFieldData

    ''' <summary>
    ''' Only the window icon is set here; the hosted control holds the data.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Utility.GetWindowIcon

    End Sub

End Class

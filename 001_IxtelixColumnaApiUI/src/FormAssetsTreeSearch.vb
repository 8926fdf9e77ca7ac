Public Class FormAssetsTreeSearch
    ''' <summary>
    ''' The search control starts with no TreeView; a caller must assign one.
    ''' </summary>
    Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = Utility.GetWindowIcon()
    End Sub

End Class

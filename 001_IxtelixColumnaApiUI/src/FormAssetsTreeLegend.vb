Public Class FormAssetsTreeLegend
    Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = Utility.GetWindowIcon()
    End Sub
  
    ''' <summary>
    ''' OK only closes the window.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Close()
    End Sub
End Class

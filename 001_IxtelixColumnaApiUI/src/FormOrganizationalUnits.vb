Imports Ixtelix.Columna.Dal

Public Class FormOrganizationalUnits

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        '' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Icon = Utility.GetWindowIcon()

    End Sub

    ''' <summary>
    ''' cmdClose is the CancelButton with DialogResult Cancel, so Escape closes too.
    ''' </summary>
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Close()
    End Sub

End Class

' Shows a location picker dialog with the shared window icon. It reports OK only when the embedded
' location control holds a named location, and its cancel button always closes with Cancel.
Imports Ixtelix.Common

Public Class FormLocation

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = Utility.GetWindowIcon

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' A blank or whitespace-only name leaves the dialog open with no result, so a caller that
        ' sees OK gets a non-blank name.
        If Not String.IsNullOrWhiteSpace(Me.ControlLocation1.CurrentLocation.Name) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class

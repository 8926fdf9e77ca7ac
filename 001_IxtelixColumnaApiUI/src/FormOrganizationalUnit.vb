Imports Ixtelix.Columna.Dal

Public Class FormOrganizationalUnit


    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        '' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Icon = Utility.GetWindowIcon()

    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        ' A blank or whitespace-only name keeps the dialog open without a result. Enter runs
        ' this same check, because cmdOk is the AcceptButton.
        If Not String.IsNullOrWhiteSpace(ControlOrganizationalUnit1.CurrentOrganizationalUnit.Name) Then
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class

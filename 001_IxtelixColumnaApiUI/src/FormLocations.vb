' Shows the locations window with the shared window icon and closes it when its close button is
' clicked.
Imports Ixtelix.Common

Public Class FormLocations

	Public Sub New()
		InitializeComponent()
		Me.Icon = Utility.GetWindowIcon
	End Sub

	Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
		Me.Close()
	End Sub

End Class

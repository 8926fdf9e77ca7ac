Imports Ixtelix.Columna.Dal

Public Class FormDepreciationPlans


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Utility.GetWindowIcon()

    End Sub

    ''' <summary>
    ''' Plain close with no result set here, so a modal caller receives Cancel.
    ''' </summary>
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class

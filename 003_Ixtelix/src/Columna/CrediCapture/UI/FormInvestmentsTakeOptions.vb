Namespace Columna.CrediCapture.UI
''' <summary>Confirms the options of taking invoices over as investments of an asset.</summary>
Public Class FormInvestmentsTakeOptions
    Inherits Form

    ''' <summary>
    ''' The control is the form's only field, and OverTakeOptions reads and writes it directly, so a
    ''' value read after the dialog closes is whatever the control then holds.
    ''' </summary>
    Private ReadOnly options As New Taldadex.CrediCapture.UI.ControlOverTakeOptions With {.Dock = DockStyle.Fill}

    Public Sub New()
        Utility.LayOut(Me, "Investitionen übernehmen", options, DialogResult.OK, DialogResult.Cancel)
    End Sub

    Public Property OverTakeOptions As OverTakeOptions
        Get
            Return options.OverTakeOptions
        End Get
        Set(value As OverTakeOptions)
            options.OverTakeOptions = value
        End Set
    End Property

End Class
End Namespace

Namespace Columna.CrediCapture.UI
''' <summary>Confirms the takeover options and the target group of the new assets.</summary>
Public Class FormOverTakeOptions
    Inherits Form

    ''' <summary>
    ''' Application, GroupsEnabled and OverTakeOptions all pass straight through to this control, so
    ''' the form holds no state of its own, and a value read after the dialog closes is whatever the
    ''' control then holds.
    ''' </summary>
    Private ReadOnly options As New Taldadex.CrediCapture.UI.ControlOverTakeOptWithGroups With {.Dock = DockStyle.Fill}

    ''' <summary>
    ''' OK and Cancel are both given as dialog results, so a caller can tell a confirmed choice from
    ''' a dismissed one by the dialog's result.
    ''' </summary>
    Public Sub New()
        Utility.LayOut(Me, "Übernahme-Optionen", options, DialogResult.OK, DialogResult.Cancel)
    End Sub

    Public Property Application As Api.Application
        Get
            Return options.Application
        End Get
        Set(value As Api.Application)
            options.Application = value
        End Set
    End Property

    ''' <summary>
    ''' GroupsEnabled is handed to the control unchanged; whether the target-group part can be used
    ''' is decided there, not in this form.
    ''' </summary>
    Public Property GroupsEnabled As Boolean
        Get
            Return options.GroupsEnabled
        End Get
        Set(value As Boolean)
            options.GroupsEnabled = value
        End Set
    End Property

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

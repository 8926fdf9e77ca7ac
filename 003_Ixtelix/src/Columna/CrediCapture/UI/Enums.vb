Imports System.Runtime.InteropServices
Namespace Columna.CrediCapture.UI
    ''' <summary>
    ''' Exported to COM under a fixed GUID; callers pass these as plain integers, so keep 0 and 1
    ''' unchanged when adding members.
    ''' </summary>
    <ComVisible(True)>
    <Guid("A168F28E-BD29-43FD-A6F9-542C1DE3C898")>
    Public Enum OpenInvoicesView
        ''' <summary>
        ''' Ansicht zum Starten der Erfassung der Offenen Posten
        ''' </summary>
        NewWizard = 0
        ''' <summary>
        ''' Ansicht, in der die vorhandenen Offenen Posten bearbeitet werden können
        ''' </summary>
        EditMode = 1
    End Enum

    ''' <summary>
    ''' CrediCapture-Funktionalität
    ''' </summary>
    Public Enum Functionality
        ''' <summary>
        ''' Ausführungsumgebung ist die CrediCapture-Projekteigenschaft.
        ''' </summary>
        Initial = 0
        ''' <summary>
        ''' Ausführungsumgebung wird durch die CrediCapture-Projekteigenschaft festgelegt. 
        ''' </summary>
        Custom = 1
    End Enum
End Namespace

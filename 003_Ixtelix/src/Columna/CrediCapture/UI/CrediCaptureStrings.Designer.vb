Option Strict On
Option Explicit On

Imports System

Namespace Columna.CrediCapture.UI
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class CrediCaptureStrings
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz dieser Klasse zurück.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Ixtelix.Columna.CrediCapture.UI.CrediCaptureStrings", GetType(CrediCaptureStrings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Abbrechen ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property btnTxtCancel() As String
            Get
                Return ResourceManager.GetString("btnTxtCancel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Schliessen ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property btnTxtClose() As String
            Get
                Return ResourceManager.GetString("btnTxtClose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Markierte verbergen ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property btnTxtMarkedHide() As String
            Get
                Return ResourceManager.GetString("btnTxtMarkedHide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Markierte anzeigen ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property btnTxtMarkedShow() As String
            Get
                Return ResourceManager.GetString("btnTxtMarkedShow", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Für folgende Offene Posten ist kein Löschen möglich: ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property msgCanNotDelete() As String
            Get
                Return ResourceManager.GetString("msgCanNotDelete", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die (in den Anlagn aktiv) ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property msgCanNotDelete2() As String
            Get
                Return ResourceManager.GetString("msgCanNotDelete2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Das Löschen der Offenen Posten ist nicht möglich. ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property msgCanNotDeleteTitle() As String
            Get
                Return ResourceManager.GetString("msgCanNotDeleteTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Wollen Sie die folgenden offenen Posten löschen: ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property msgDeleteOPs() As String
            Get
                Return ResourceManager.GetString("msgDeleteOPs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Offene Posten löschen? ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property msgDeleteOPsTitle() As String
            Get
                Return ResourceManager.GetString("msgDeleteOPsTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Es ist kein offener Posten ausgewählt. ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property msgNoOpSelected() As String
            Get
                Return ResourceManager.GetString("msgNoOpSelected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Kein offener Posten ausgewählt. ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property msgNoOpSelectedTitle() As String
            Get
                Return ResourceManager.GetString("msgNoOpSelectedTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Dieser offene Posten wurde bereits übernommen und kann nicht bearbeitet werden. ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property msgOpAlredyBeenAccepted() As String
            Get
                Return ResourceManager.GetString("msgOpAlredyBeenAccepted", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die der Titel des OPs wurde bereits übernommen und kann nicht bearbeitet werden. ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property msgOpAlredyBeenAcceptedTitle() As String
            Get
                Return ResourceManager.GetString("msgOpAlredyBeenAcceptedTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Offene Posten bearbeiten ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property txtWizardWindowTitleEdit() As String
            Get
                Return ResourceManager.GetString("txtWizardWindowTitleEdit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Offene Posten erfassen ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property txtWizardWindowTitleNew() As String
            Get
                Return ResourceManager.GetString("txtWizardWindowTitleNew", resourceCulture)
            End Get
        End Property
    End Class
End Namespace


'''<summary>
'''  Clase de recursos fuertemente tipados, para buscar cadenas traducidas, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
Public Class FileViewerStrings
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '''<summary>
    '''  Devuelve la instancia de ResourceManager almacenada en caché utilizada por esta clase.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Ixtelix.Columna.FileViewer.FileViewerStrings", GetType(FileViewerStrings).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '''<summary>
    '''  Reemplaza la propiedad CurrentUICulture del subproceso actual para todas las
    '''  búsquedas de recursos mediante esta clase de recurso fuertemente tipado.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Public Shared ReadOnly Property btnAdd() As String
        Get
            Return ResourceManager.GetString("btnAdd", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property btnDelete() As String
        Get
            Return ResourceManager.GetString("btnDelete", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property btnOpenAttachment() As String
        Get
            Return ResourceManager.GetString("btnOpenAttachment", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property btnSave() As String
        Get
            Return ResourceManager.GetString("btnSave", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property lblCaption() As String
        Get
            Return ResourceManager.GetString("lblCaption", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property lblCreationDate() As String
        Get
            Return ResourceManager.GetString("lblCreationDate", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property lblDate() As String
        Get
            Return ResourceManager.GetString("lblDate", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property lblTitle() As String
        Get
            Return ResourceManager.GetString("lblTitle", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property mnuAttachmentDelete() As String
        Get
            Return ResourceManager.GetString("mnuAttachmentDelete", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property mnuAttachmentNew() As String
        Get
            Return ResourceManager.GetString("mnuAttachmentNew", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property mnuEntryDelete() As String
        Get
            Return ResourceManager.GetString("mnuEntryDelete", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property msgAttachmentDelete() As String
        Get
            Return ResourceManager.GetString("msgAttachmentDelete", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property msgAttachmentDeleteTitle() As String
        Get
            Return ResourceManager.GetString("msgAttachmentDeleteTitle", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property msgFileMaxSize() As String
        Get
            Return ResourceManager.GetString("msgFileMaxSize", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property msgFileMaxSizeTitle() As String
        Get
            Return ResourceManager.GetString("msgFileMaxSizeTitle", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property msgSaveChanges() As String
        Get
            Return ResourceManager.GetString("msgSaveChanges", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property msgSaveChangesTitle() As String
        Get
            Return ResourceManager.GetString("msgSaveChangesTitle", resourceCulture)
        End Get
    End Property
End Class

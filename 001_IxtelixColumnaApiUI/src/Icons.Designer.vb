Imports System


'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
Public Class Icons
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '''<summary>
    '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Ixtelix.Columna.Api.UI.Icons", GetType(Icons).Assembly)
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
    Public Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Public Shared ReadOnly Property Anbu() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("Anbu", resourceCulture)
            Return CType(obj,System.Drawing.Icon)
        End Get
    End Property
    
    Public Shared ReadOnly Property blue_car() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("blue_car", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property blue_car_selected() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("blue_car_selected", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property blue_car_selected_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("blue_car_selected_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property blue_car_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("blue_car_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property blue_house() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("blue_house", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property blue_house_selected() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("blue_house_selected", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property blue_house_selected_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("blue_house_selected_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property blue_house_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("blue_house_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property columna32x32() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("columna32x32", resourceCulture)
            Return CType(obj,System.Drawing.Icon)
        End Get
    End Property
    
    Public Shared ReadOnly Property einheiten16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("einheiten16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property einheiten16_selected() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("einheiten16_selected", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property einheiten16_selected_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("einheiten16_selected_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property einheiten16_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("einheiten16_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property green_car() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("green_car", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property green_car_selected() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("green_car_selected", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property green_car_selected_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("green_car_selected_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property green_car_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("green_car_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property green_house() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("green_house", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property green_house_selected_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("green_house_selected_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property green_house_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("green_house_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property man16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("man16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property red_car() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("red_car", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property red_car_selected() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("red_car_selected", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property red_car_selected_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("red_car_selected_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property red_car_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("red_car_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property red_house() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("red_house", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property red_house_selected() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("red_house_selected", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property red_house_selected_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("red_house_selected_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property red_house_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("red_house_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property standort() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("standort", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property standorte16() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("standorte16", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property standorte16_selected() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("standorte16_selected", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property standorte16_selected_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("standorte16_selected_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property standorte16_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("standorte16_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property yellow_car() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("yellow_car", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property yellow_car_selected() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("yellow_car_selected", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property yellow_car_selected_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("yellow_car_selected_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property yellow_car_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("yellow_car_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property yellow_closed_folder() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("yellow_closed_folder", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property yellow_closed_folder_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("yellow_closed_folder_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property yellow_house() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("yellow_house", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property yellow_house_selected() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("yellow_house_selected", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property yellow_house_selected_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("yellow_house_selected_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property yellow_house_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("yellow_house_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property yellow_opened_folder() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("yellow_opened_folder", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property yellow_opened_folder_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("yellow_opened_folder_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
End Class

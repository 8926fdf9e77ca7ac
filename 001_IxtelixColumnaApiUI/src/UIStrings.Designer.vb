
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
 System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Public Class UIStrings
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Ixtelix.Columna.Api.UI.UIStrings", GetType(UIStrings).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Public Shared ReadOnly Property msgAssetHasDeprtPlans() As String
        Get
            Return ResourceManager.GetString("msgAssetHasDeprtPlans", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property msgCannotDelete() As String
        Get
            Return ResourceManager.GetString("msgCannotDelete", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property msgCannotDragDrop() As String
        Get
            Return ResourceManager.GetString("msgCannotDragDrop", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property msgDeleteEntity() As String
        Get
            Return ResourceManager.GetString("msgDeleteEntity", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property msgInsertGrpLevel() As String
        Get
            Return ResourceManager.GetString("msgInsertGrpLevel", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property msgNeedFilterOff() As String
        Get
            Return ResourceManager.GetString("msgNeedFilterOff", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property msgPlaceToDrop() As String
        Get
            Return ResourceManager.GetString("msgPlaceToDrop", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property msgSaveChanges() As String
        Get
            Return ResourceManager.GetString("msgSaveChanges", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtAddNewAssetsFromAccounting() As String
        Get
            Return ResourceManager.GetString("txtAddNewAssetsFromAccounting", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtAnbu() As String
        Get
            Return ResourceManager.GetString("txtAnbu", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtAnnouncementSchedules() As String
        Get
            Return ResourceManager.GetString("txtAnnouncementSchedules", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtAsset() As String
        Get
            Return ResourceManager.GetString("txtAsset", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtAssetExample() As String
        Get
            Return ResourceManager.GetString("txtAssetExample", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtAssetGroup() As String
        Get
            Return ResourceManager.GetString("txtAssetGroup", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtAssetPlace() As String
        Get
            Return ResourceManager.GetString("txtAssetPlace", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtAssetsAndSubAssets() As String
        Get
            Return ResourceManager.GetString("txtAssetsAndSubAssets", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtAssetsWithDepct() As String
        Get
            Return ResourceManager.GetString("txtAssetsWithDepct", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtAssetTree() As String
        Get
            Return ResourceManager.GetString("txtAssetTree", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtChange() As String
        Get
            Return ResourceManager.GetString("txtChange", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtClearFilter() As String
        Get
            Return ResourceManager.GetString("txtClearFilter", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtClose() As String
        Get
            Return ResourceManager.GetString("txtClose", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtCnotDel() As String
        Get
            Return ResourceManager.GetString("txtCnotDel", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtCopy() As String
        Get
            Return ResourceManager.GetString("txtCopy", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtCostCenterManager() As String
        Get
            Return ResourceManager.GetString("txtCostCenterManager", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtDecprictBase() As String
        Get
            Return ResourceManager.GetString("txtDecprictBase", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtDelete() As String
        Get
            Return ResourceManager.GetString("txtDelete", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtDepreciationPlan() As String
        Get
            Return ResourceManager.GetString("txtDepreciationPlan", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtDepreciationSchedules() As String
        Get
            Return ResourceManager.GetString("txtDepreciationSchedules", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtDepricatn() As String
        Get
            Return ResourceManager.GetString("txtDepricatn", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtDescription() As String
        Get
            Return ResourceManager.GetString("txtDescription", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtDisconected() As String
        Get
            Return ResourceManager.GetString("txtDisconected", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtFibu() As String
        Get
            Return ResourceManager.GetString("txtFibu", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtFilter() As String
        Get
            Return ResourceManager.GetString("txtFilter", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtFilterOff() As String
        Get
            Return ResourceManager.GetString("txtFilterOff", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtFilterOn() As String
        Get
            Return ResourceManager.GetString("txtFilterOn", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtFilterSubUnit() As String
        Get
            Return ResourceManager.GetString("txtFilterSubUnit", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtFilterUnit() As String
        Get
            Return ResourceManager.GetString("txtFilterUnit", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtGroup() As String
        Get
            Return ResourceManager.GetString("txtGroup", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtHideRetiredAsset() As String
        Get
            Return ResourceManager.GetString("txtHideRetiredAsset", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtInsertAsset() As String
        Get
            Return ResourceManager.GetString("txtInsertAsset", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtInsertGroup() As String
        Get
            Return ResourceManager.GetString("txtInsertGroup", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtInsertSubAsset() As String
        Get
            Return ResourceManager.GetString("txtInsertSubAsset", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtInsuranceValue() As String
        Get
            Return ResourceManager.GetString("txtInsuranceValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtInventoryNr() As String
        Get
            Return ResourceManager.GetString("txtInventoryNr", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtInventoryNumberScheme() As String
        Get
            Return ResourceManager.GetString("txtInventoryNumberScheme", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtInventotyField() As String
        Get
            Return ResourceManager.GetString("txtInventotyField", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtKore() As String
        Get
            Return ResourceManager.GetString("txtKore", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtKoreNoOverDeprct() As String
        Get
            Return ResourceManager.GetString("txtKoreNoOverDeprct", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtKstKtrNumber() As String
        Get
            Return ResourceManager.GetString("txtKstKtrNumber", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtLegend() As String
        Get
            Return ResourceManager.GetString("txtLegend", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtLocation() As String
        Get
            Return ResourceManager.GetString("txtLocation", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtLocations() As String
        Get
            Return ResourceManager.GetString("txtLocations", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtManageInventoryData() As String
        Get
            Return ResourceManager.GetString("txtManageInventoryData", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtMarketValue() As String
        Get
            Return ResourceManager.GetString("txtMarketValue", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtMoveAsset() As String
        Get
            Return ResourceManager.GetString("txtMoveAsset", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtNew() As String
        Get
            Return ResourceManager.GetString("txtNew", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtOnlyNotifPlan() As String
        Get
            Return ResourceManager.GetString("txtOnlyNotifPlan", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtOrgUnit() As String
        Get
            Return ResourceManager.GetString("txtOrgUnit", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtOrgUnits() As String
        Get
            Return ResourceManager.GetString("txtOrgUnits", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtOrtUnit() As String
        Get
            Return ResourceManager.GetString("txtOrtUnit", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtPolicyNr() As String
        Get
            Return ResourceManager.GetString("txtPolicyNr", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtPurchaseDate() As String
        Get
            Return ResourceManager.GetString("txtPurchaseDate", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtPurchasePrice() As String
        Get
            Return ResourceManager.GetString("txtPurchasePrice", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtRatioFibuToKore() As String
        Get
            Return ResourceManager.GetString("txtRatioFibuToKore", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtRatioInstantToInitial() As String
        Get
            Return ResourceManager.GetString("txtRatioInstantToInitial", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtRetiredSubAssets() As String
        Get
            Return ResourceManager.GetString("txtRetiredSubAssets", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtRetirementEnrolment() As String
        Get
            Return ResourceManager.GetString("txtRetirementEnrolment", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtRunFilter() As String
        Get
            Return ResourceManager.GetString("txtRunFilter", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtSearch() As String
        Get
            Return ResourceManager.GetString("txtSearch", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtSearchBy() As String
        Get
            Return ResourceManager.GetString("txtSearchBy", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtSearchIn() As String
        Get
            Return ResourceManager.GetString("txtSearchIn", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtSearchNext() As String
        Get
            Return ResourceManager.GetString("txtSearchNext", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtSerialNr() As String
        Get
            Return ResourceManager.GetString("txtSerialNr", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtStartSearch() As String
        Get
            Return ResourceManager.GetString("txtStartSearch", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtStop() As String
        Get
            Return ResourceManager.GetString("txtStop", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtSubAsset() As String
        Get
            Return ResourceManager.GetString("txtSubAsset", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtSubLocations() As String
        Get
            Return ResourceManager.GetString("txtSubLocations", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtSubOrgUnits() As String
        Get
            Return ResourceManager.GetString("txtSubOrgUnits", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtTotal() As String
        Get
            Return ResourceManager.GetString("txtTotal", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtTreeStructure() As String
        Get
            Return ResourceManager.GetString("txtTreeStructure", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property txtUserDefined() As String
        Get
            Return ResourceManager.GetString("txtUserDefined", resourceCulture)
        End Get
    End Property
End Class

' Exposes depreciation-method dialogs to COM clients under the ProgId
' Columna.ManualDepreciationManager. Each call receives the Application and looks up the method or
' asset in its collections. It then configures a FormDepreciationMethod or FormManualMethodValues
' and either shows the form or calls one of its save or delete routines directly, with Using
' disposing the form afterwards. The manual-value operations act only when the method exists and
' its MethodType is Manuell, and they turn a numeric colSetting of 1 to 4 into the form's column
' character. No state is kept between calls.
Imports System.Runtime.InteropServices
Imports Ixtelix.Columna.Api

''' <summary>
''' With ClassInterfaceType.None, COM clients see only the members of IManualDepreciationManager,
''' which is named as the default interface; the Guid and ProgId identify the class in COM
''' registration.
''' </summary>
<ComVisible(True)> _
<ProgId("Columna.ManualDepreciationManager")> _
<Guid("1DA82A73-BD74-4427-ACFB-D4BE85DEC91F")> _
<ClassInterface(ClassInterfaceType.None)> _
<ComDefaultInterface(GetType(Ixtelix.Columna.Api.UI.IManualDepreciationManager))> _
Public Class ManualDepreciationManager
    Implements Ixtelix.Columna.Api.UI.IManualDepreciationManager

#Region " Methods "


    Public Sub NewDepreciationMethod(ByVal anlApp As Application) Implements Ixtelix.Columna.Api.UI.IManualDepreciationManager.NewDepreciationMethod
        Using form As New FormDepreciationMethod
            ' The collection is requeried, then AddNew supplies the object the form edits. OK
            ' saves the collection with Save(False), and any other result calls Cancel on it.
            anlApp.DepreciationMethods.Requery(True)
            form.DepreciationMethod = anlApp.DepreciationMethods.AddNew
            form.ViewOnly = False
            If form.ShowDialog = DialogResult.OK Then
                anlApp.DepreciationMethods.Save(False)
            Else
                anlApp.DepreciationMethods.Cancel()
            End If
        End Using
    End Sub

    Public Sub EditDepreciationMethod(ByVal deprecationMethodId As Integer, ByVal viewOnly As Boolean, ByVal anlApp As Application) Implements Ixtelix.Columna.Api.UI.IManualDepreciationManager.EditDepreciationMethod
        Using form As New FormDepreciationMethod
            anlApp.DepreciationMethods.Requery(True)
            ' ItemById supplies the method to edit. The caller's viewOnly flag and the
            ' application's IsViewOnly reach the form as two separate properties.
            form.DepreciationMethod = anlApp.DepreciationMethods.ItemById(deprecationMethodId)
            form.ViewOnly = viewOnly
            If Not anlApp Is Nothing Then
                form.AppIsViewOnly = anlApp.IsViewOnly
            End If
            If form.ShowDialog = DialogResult.OK Then
                anlApp.DepreciationMethods.Save(False)
            Else
                anlApp.DepreciationMethods.Cancel()
            End If
        End Using
    End Sub

    Public Function EditManualMethodValues(ByVal deprecationMethodId As Integer, ByVal assetId As Integer, ByVal planId As Integer, ByVal colSetting As Integer, ByVal anlApp As Application) As Integer Implements Ixtelix.Columna.Api.UI.IManualDepreciationManager.EditManualMethodValues
        ' Returns 1 only when the dialog closes with OK; a missing method, a non-manual method or
        ' any other dialog result all return 2.
        Dim deprecationMethod As DepreciationMethod = anlApp.DepreciationMethods.ItemById(deprecationMethodId)
        If deprecationMethod Is Nothing Then
            Return 2
        End If
        If deprecationMethod.MethodType <> MethodType.Manuell Then
            Return 2
        End If

        anlApp.ManualMethodValues.Requery(True)
        Dim result As System.Windows.Forms.DialogResult
        Using form As New FormManualMethodValues
            form.DepreciationMethod = deprecationMethod
            form.Asset = anlApp.Assets.ItemById(assetId)
            form.PlanId = planId
            ' Maps colSetting 1 to 4 onto the characters A, F, K and a space; any other number
            ' leaves Col_setting at the form's own default.
            If colSetting = 1 Then form.Col_setting = "A"c
            If colSetting = 2 Then form.Col_setting = "F"c
            If colSetting = 3 Then form.Col_setting = "K"c
            If colSetting = 4 Then form.Col_setting = " "c
            ' The result is kept in a local so it can be tested after the Using block has disposed
            ' the form.
            result = form.ShowDialog
        End Using

        If result = DialogResult.OK Then
            Return 1
        Else
            Return 2
        End If

    End Function

    ''' <summary>
    ''' Returns silently when the method is missing or is not manual; otherwise it runs the form's
    ''' save routine with ChangeTemporaryPlanId set.
    ''' </summary>
    Public Sub ChangeManualMethodValuesPlanId(ByVal deprecationMethodId As Integer, ByVal assetId As Integer, ByVal planId As Integer, ByVal colSetting As Integer, ByVal anlApp As Application) Implements Ixtelix.Columna.Api.UI.IManualDepreciationManager.ChangeManualMethodValuesPlanId
        Dim deprecationMethod As DepreciationMethod = anlApp.DepreciationMethods.ItemById(deprecationMethodId)
        If deprecationMethod Is Nothing Then
            Exit Sub
        End If
        If deprecationMethod.MethodType <> MethodType.Manuell Then
            Exit Sub
        End If
        anlApp.ManualMethodValues.Requery()
        Using form As New FormManualMethodValues
            form.ChangeTemporaryPlanId = True
            form.DepreciationMethod = deprecationMethod
            form.Asset = anlApp.Assets.ItemById(assetId)
            form.PlanId = planId
            If colSetting = 1 Then form.Col_setting = "A"c
            If colSetting = 2 Then form.Col_setting = "F"c
            If colSetting = 3 Then form.Col_setting = "K"c
            If colSetting = 4 Then form.Col_setting = " "c
            ' The form is never shown; only its save routine runs, using the plan and column
            ' settings assigned above.
            form.FormManualMethodValues_SaveWithPlanId()
        End Using

    End Sub

    ''' <summary>
    ''' Removes temporary values for the asset under a manual method; the caller supplies no plan or
    ''' column setting.
    ''' </summary>
    Public Sub DeleteTemporaryManualMethodValues(ByVal deprecationMethodId As Integer, ByVal assetId As Integer, ByVal anlApp As Application) Implements Ixtelix.Columna.Api.UI.IManualDepreciationManager.DeleteTemporaryManualMethodValues
        Dim deprecationMethod As DepreciationMethod = anlApp.DepreciationMethods.ItemById(deprecationMethodId)
        If deprecationMethod Is Nothing Then
            Exit Sub
        End If
        If deprecationMethod.MethodType <> MethodType.Manuell Then
            Exit Sub
        End If
        Using form As New FormManualMethodValues
            form.DepreciationMethod = deprecationMethod
            form.Asset = anlApp.Assets.ItemById(assetId)
            ' PlanId -1 and a blank Col_setting are fixed here, and unlike the other manual-value
            ' operations, ManualMethodValues is not requeried first.
            form.PlanId = -1
            form.Col_setting = " "c
            form.FormManualMethodValues_DeleteTemporaryManualMethodValues()
        End Using
    End Sub

    ''' <summary>
    ''' Applies the same method checks and column mapping as EditManualMethodValues, then deletes
    ''' the values for the given plan without showing the form.
    ''' </summary>
    Public Sub DeleteManualMethodValuesByPlanId(ByVal deprecationMethodId As Integer, ByVal assetId As Integer, ByVal planId As Integer, ByVal colSetting As Integer, ByVal anlApp As Application) Implements Ixtelix.Columna.Api.UI.IManualDepreciationManager.DeleteManualMethodValuesByPlanId
        Dim deprecationMethod As DepreciationMethod = anlApp.DepreciationMethods.ItemById(deprecationMethodId)
        If deprecationMethod Is Nothing Then
            Exit Sub
        End If
        If deprecationMethod.MethodType <> MethodType.Manuell Then
            Exit Sub
        End If
        anlApp.ManualMethodValues.Requery()
        Using form As New FormManualMethodValues
            form.DepreciationMethod = deprecationMethod
            form.Asset = anlApp.Assets.ItemById(assetId)
            form.PlanId = planId
            If colSetting = 1 Then form.Col_setting = "A"c
            If colSetting = 2 Then form.Col_setting = "F"c
            If colSetting = 3 Then form.Col_setting = "K"c
            If colSetting = 4 Then form.Col_setting = " "c
            form.FormManualMethodValues_DeleteManualMethodValues()
        End Using
    End Sub

#End Region


End Class

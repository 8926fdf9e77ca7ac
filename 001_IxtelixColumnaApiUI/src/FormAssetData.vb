' Shows one asset's data through the embedded ControlAssetData1 and is linked to the
' ControlAssetsTree that opened it. On closing, changes to the asset or to custom field values
' trigger one prompt. The answer then saves or discards both tables together, and the tree's
' reference to this form is cleared.
Imports Ixtelix.Data.DataRowObject
Imports Ixtelix.TextTranslation.GetLabelsMessages
Public Class FormAssetData
    Private _controlAssetTree As ControlAssetsTree

    Sub New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        Ixtelix.TextTranslation.GetLabelsMessages.ProductNumber = 25
        Ixtelix.TextTranslation.GetLabelsMessages.FileNameSuffix = ""
        Me.Icon = Utility.GetWindowIcon()
    End Sub

    ''' <summary>
    ''' Must be set before the form closes, because the closing handler clears FormAssetData on this
    ''' tree without checking it for Nothing.
    ''' </summary>
    Public Property ControlAssetsTree As Api.UI.ControlAssetsTree
        Get
            Return _controlAssetTree
        End Get
        Set(ByVal value As Api.UI.ControlAssetsTree)
            _controlAssetTree = value
        End Set
    End Property


    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub FormAssetData_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Any answer other than Yes discards both kinds of edits, and the close is never cancelled
        ' here.
        If Me.ControlAssetData1.ControlAssetOverview1.Asset.HasChanges Or Me.ControlAssetData1.ControlAssetInventar1.App.CustomFieldValues.HasChanges Then
            If GetMsg(44, "Änderungen Speichern", _
                "Sollen Ihre Änderungen gespeichert werden?") = DialogResult.Yes Then
                ControlAssetData1.App.Assets.Save(False)
                ControlAssetData1.App.CustomFieldValues.Save(False)
            Else
                ControlAssetData1.App.Assets.Cancel()
                ControlAssetData1.App.CustomFieldValues.Cancel()
            End If
        End If
        'Set this to nothing otherwise doesn't load data again when would open the same asset
        Me.ControlAssetsTree.FormAssetData = Nothing


    End Sub

    Private Sub FormAssetData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class

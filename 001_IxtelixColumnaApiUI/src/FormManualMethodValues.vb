' Hosts a dialog for entering manual depreciation values by passing each property and action
' through to the embedded manual-values control, which holds the actual state. Callers set the
' properties and can then call the save or delete methods. If the form closes with any result
' other than OK, the control's Cancel is called.
Imports Ixtelix.Common

Public Class FormManualMethodValues

	Public Sub New()
		' Dieser Aufruf ist für den Designer erforderlich.
		Me.InitializeComponent()
		Me.Icon = Utility.GetWindowIcon
		' The product number and file suffix are set before GetLabel is called, so the lookup for
		' the window title uses them.
		TextTranslation.GetLabelsMessages.ProductNumber = 25
		TextTranslation.GetLabelsMessages.FileNameSuffix = ""
		Me.Text = TextTranslation.GetLabelsMessages.GetLabel(230, 1, "Abschreibungswerte erfassen")
	End Sub

	''' <summary>
	''' None of these properties keeps its own value. Reads and writes go straight to
	''' ControlManualMethodValues1, so whatever a caller sets is what the control works with.
	''' </summary>
	Public Property DepreciationMethod() As DepreciationMethod
		Get
			Return Me.ControlManualMethodValues1.DepreciationMethod
		End Get
		Set(ByVal value As DepreciationMethod)
			Me.ControlManualMethodValues1.DepreciationMethod = value
		End Set
	End Property

	Public Property Asset() As Asset
		Get
			Return Me.ControlManualMethodValues1.Asset
		End Get
		Set(ByVal value As Asset)
			Me.ControlManualMethodValues1.Asset = value
		End Set
	End Property

	Public Property ManualMethodValues() As ManualMethodValues
		Get
			Return Me.ControlManualMethodValues1.ManualMethodValues
		End Get
		Set(ByVal value As ManualMethodValues)
			Me.ControlManualMethodValues1.ManualMethodValues = value
		End Set
	End Property

	Public Property PlanId() As Integer
		Get
			Return Me.ControlManualMethodValues1.PlanId
		End Get
		Set(ByVal value As Integer)
			Me.ControlManualMethodValues1.PlanId = value
		End Set
	End Property

	Public Property Col_setting() As Char
		Get
			Return Me.ControlManualMethodValues1.Col_setting
		End Get
		Set(ByVal value As Char)
			Me.ControlManualMethodValues1.Col_setting = value
		End Set
	End Property

	Public Property ChangeTemporaryPlanId() As Boolean
		Get
			Return Me.ControlManualMethodValues1.ChangeTemporaryPlanId
		End Get
		Set(ByVal value As Boolean)
			Me.ControlManualMethodValues1.ChangeTemporaryPlanId = value
		End Set
	End Property

	''' <summary>
	''' Passes the call to the control's UpdatePlanId, which has the PlanId set through the property
	''' above.
	''' </summary>
	Public Sub FormManualMethodValues_SaveWithPlanId()
		Me.ControlManualMethodValues1.UpdatePlanId()
	End Sub

	''' <summary>
	''' Removes only the temporary entries, while the next method removes the entries stored under
	''' the plan id.
	''' </summary>
	Public Sub FormManualMethodValues_DeleteTemporaryManualMethodValues()
		Me.ControlManualMethodValues1.DeleteTemporaryManualMethodValues()
	End Sub

	Public Sub FormManualMethodValues_DeleteManualMethodValues()
		Me.ControlManualMethodValues1.DeleteManualMethodValuesByPlanId()
	End Sub

	Private Sub FormManualMethodValues_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		' FormClosing fires on every close path, including Close called from code; after OK the
		' values are saved and the result stays OK.
		If Me.DialogResult <> DialogResult.OK Then Me.ControlManualMethodValues1.Cancel()

	End Sub
End Class

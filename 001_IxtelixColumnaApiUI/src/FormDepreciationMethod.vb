''' <summary>
''' Runs a dialog around ControlDepreciationMethod1, passing its depreciation method and view-only
''' flags straight through. Showing the form resets DialogResult and the cancel flag. Closing then
''' decides the final result: view-only mode or IsCancelClicked forces Cancel. Otherwise, if the
''' method was not confirmed with OK and is new or changed, message 906 asks the user, and only Yes
''' turns the close into OK.
''' </summary>
Public Class FormDepreciationMethod

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Icon = Utility.GetWindowIcon()
        ' Product number and empty suffix are set before the GetLabel call below, so the title
        ' lookup uses them.
        TextTranslation.GetLabelsMessages.ProductNumber = 25
        TextTranslation.GetLabelsMessages.FileNameSuffix = ""

        ' The designer's current title is passed as the third argument alongside label 105/15.
        Me.Text = TextTranslation.GetLabelsMessages.GetLabel(105, 15, Me.Text)
    End Sub
    Public Property DepreciationMethod() As Columna.Api.DepreciationMethod
        Get
            Return ControlDepreciationMethod1.DepreciationMethod
        End Get
        Set(ByVal Value As Columna.Api.DepreciationMethod)
            ControlDepreciationMethod1.DepreciationMethod = Value
        End Set
    End Property
    Public Property ViewOnly() As Boolean
        Get
            'Wurde als schreibgeschützt angezeigt
            Return ControlDepreciationMethod1.ViewOnly
        End Get
        Set(ByVal value As Boolean)
            ControlDepreciationMethod1.ViewOnly = value
        End Set
    End Property
    Public Property AppIsViewOnly() As Boolean
        Get
            'Kann nicht bearbeitet werden
            Return ControlDepreciationMethod1.AppIsViewOnly
        End Get
        Set(ByVal value As Boolean)
            ControlDepreciationMethod1.AppIsViewOnly = value
        End Set
    End Property

    ''' <summary>
    ''' A caller sets this before closing to skip the unsaved-changes question and end with Cancel.
    ''' </summary>
    Friend Property IsCancelClicked As Boolean
    Private Sub FormDepreciationMethod_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' With no method bound, the close goes ahead with whatever DialogResult is already set.
        If Me.DepreciationMethod Is Nothing Then Return

        If (Me.ViewOnly()) Then
            Me.DialogResult = DialogResult.Cancel
            Return
        End If


        If (Me.IsCancelClicked) Then
            Me.DialogResult = DialogResult.Cancel
            Return
        End If


        ' A close through the title bar arrives here with DialogResult None. The close itself is
        ' never stopped: any answer other than Yes just records Cancel.
        If Me.DialogResult <> DialogResult.OK Then
            If (Me.DepreciationMethod.HasChanges() OrElse Me.DepreciationMethod.IsNew()) Then
                If (TextTranslation.GetLabelsMessages.GetMessageBox(906) = DialogResult.Yes) Then
                    Me.DialogResult = DialogResult.OK
                    Return
                Else
                    Me.DialogResult = DialogResult.Cancel
                End If
            End If

        End If

    End Sub

    Private Sub FormDepreciationMethod_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Clears a result left over from an earlier showing of the same instance, so that it is
        ' not read as OK when the form next closes.
        Me.DialogResult = System.Windows.Forms.DialogResult.None

        Me.IsCancelClicked = False
    End Sub

End Class

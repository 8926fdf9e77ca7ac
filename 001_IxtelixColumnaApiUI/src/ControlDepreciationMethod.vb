Imports System.ComponentModel

''' <summary>
''' The fields of one depreciation method with OK and Cancel for its dialog. When the method is
''' shown view-only, or the application is view-only, the fields and OK are disabled.
''' </summary>
Public Class ControlDepreciationMethod

    Public Sub New()
        InitializeComponent()
        BindEnum(cboMethodType, GetType(MethodType), DepreciationMethodBindingSource, "MethodType")
        BindEnum(cboDepreciationType, GetType(DepreciationType), DepreciationMethodBindingSource, "DepreciationType")
        BindEnum(cboImputedInterestBase, GetType(ImputedInterestBase), DepreciationMethodBindingSource, "ImputedInterestBase")
        BindEnum(cboOverDepreciationType, GetType(OverDepreciationType), DepreciationMethodBindingSource, "OverDepreciationType")
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DepreciationMethod As DepreciationMethod
        Get
            Return TryCast(DepreciationMethodBindingSource.DataSource, DepreciationMethod)
        End Get
        Set(value As DepreciationMethod)
            DepreciationMethodBindingSource.DataSource = If(value, CObj(GetType(DepreciationMethod)))
        End Set
    End Property

    ''' <summary>The method is shown but not to be changed.</summary>
    Public Property ViewOnly As Boolean

    ''' <summary>The application runs view-only (no licence), so nothing can be changed.</summary>
    Public Property AppIsViewOnly As Boolean

    Private Sub ControlDepreciationMethod_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        pnlFields.Enabled = Not (ViewOnly OrElse AppIsViewOnly)
        cmdOk.Enabled = pnlFields.Enabled
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        ParentForm.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Dim frm = TryCast(ParentForm, FormDepreciationMethod)
        If frm IsNot Nothing Then frm.IsCancelClicked = True
        ParentForm.DialogResult = DialogResult.Cancel
    End Sub

End Class

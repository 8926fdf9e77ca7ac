Imports System.ComponentModel

''' <summary>
''' The definition of one custom input field (name, type, length, limits, required) with OK and
''' Cancel for its dialog. OK ends the edit of the field in the list's binding source.
''' </summary>
Public Class ControlСustomFieldData

    Public Sub New()
        InitializeComponent()
        ' The type codes of CustomField.Type, named as CustomField.TypeAsString names them.
        FillItems(ComboBox1, {New KeyValuePair(Of Object, String)(CInt(CustomFieldType.cftString), "String"), New KeyValuePair(Of Object, String)(CInt(CustomFieldType.cftInteger), "Integer"),
                              New KeyValuePair(Of Object, String)(CInt(CustomFieldType.cftValuta), "Double"), New KeyValuePair(Of Object, String)(CInt(CustomFieldType.cftDate), "Date")})
    End Sub

    Public Property App As Application

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property CustomField As CustomField
        Get
            Return TryCast(CustomFieldBindingSource.DataSource, CustomField)
        End Get
        Set(value As CustomField)
            CustomFieldBindingSource.DataSource = If(value, CObj(GetType(CustomField)))
            If value IsNot Nothing Then ComboBox1.SelectedValue = value.Type
        End Set
    End Property

    ''' <summary>
    ''' The type follows the combo box at once, also when the caller picks the entry before the
    ''' dialog is shown.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        If CustomField IsNot Nothing AndAlso ComboBox1.SelectedValue IsNot Nothing Then CustomField.Type = CInt(ComboBox1.SelectedValue)
    End Sub

    ''' <summary>The binding source of the list the field belongs to.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property CustomFieldsBindingSource As BindingSource

    ''' <summary>Key of the group the fields are defined for.</summary>
    Public Property ParentKey As String

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        CustomFieldsBindingSource?.EndEdit()
        ParentForm.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ParentForm.DialogResult = DialogResult.Cancel
    End Sub

End Class

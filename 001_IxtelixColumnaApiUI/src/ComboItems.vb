Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' Fills a combo box with fixed entries (Key = value, Value = text shown); BindEnum also binds
''' its SelectedValue to a member of the record in a binding source.
''' </summary>
Friend Module ComboItems

    Friend Sub FillItems(combo As ComboBox, items As IEnumerable(Of KeyValuePair(Of Object, String)))
        combo.DropDownStyle = ComboBoxStyle.DropDownList
        combo.DisplayMember = "Value"
        combo.ValueMember = "Key"
        combo.DataSource = items.ToList()
    End Sub

    ''' <summary>
    ''' The members of an enum that are not marked Browsable(False), shown by their DisplayName or
    ''' Description. An Integer member of the record gets the members' numbers as values.
    ''' </summary>
    Friend Sub BindEnum(combo As ComboBox, enumType As Type, source As BindingSource, member As String)
        Dim asNumber = Not source.GetItemProperties(Nothing)(member).PropertyType.IsEnum
        Dim items = From name In [Enum].GetNames(enumType)
                    Let field = enumType.GetField(name), value = [Enum].Parse(enumType, name)
                    Where If(field.GetCustomAttribute(Of BrowsableAttribute)?.Browsable, True)
                    Select New KeyValuePair(Of Object, String)(If(asNumber, CObj(CInt(value)), value),
                        If(field.GetCustomAttribute(Of DisplayNameAttribute)?.DisplayName, If(field.GetCustomAttribute(Of DescriptionAttribute)?.Description, name)))
        FillItems(combo, items)
        combo.DataBindings.Add("SelectedValue", source, member, True, DataSourceUpdateMode.OnPropertyChanged)
    End Sub

End Module

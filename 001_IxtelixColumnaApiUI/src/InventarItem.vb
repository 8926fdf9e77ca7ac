' Wraps one custom field and its value for an asset so that a bound grid can show and edit the
' value as text. Each item pairs a CustomField definition with an optional CustomFieldValue. On
' read, CustomFieldValueString formats the value by field type; on write, it checks the text
' against the field's length or limits before storing it. When no value exists yet, a write builds
' one, tags it with AssetId, adds it to App.CustomFieldValues and assigns it, so App, AssetId and
' CustomField must be set before the first edit. Setters raise PropertyChanged so bound controls
' refresh.
Imports System.ComponentModel

Public Class InventarItem
    Implements INotifyPropertyChanged

#Region " Private Members "

    ''' <summary>
    ''' The field definition supplies the type, length and limits, and the value object stores the
    ''' data; the value may be Nothing until the first edit.
    ''' </summary>
    Private _customField As CustomField
    Private _customFieldValue As CustomFieldValue
    Private _app As Application
    Private _assetId As Integer

#End Region


#Region " Events "

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region


#Region " Construction "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Takes an existing definition and value together; App and AssetId still have to be set before
    ''' a new value can be created.
    ''' </summary>
    Public Sub New(ByVal cf As CustomField, ByVal cfv As CustomFieldValue)
        _customField = cf
        _customFieldValue = cfv
    End Sub

#End Region


#Region " Properties "

    <Browsable(False)>
    Public Property App() As Application
        Get
            Return _app
        End Get
        Set(ByVal value As Application)
            ' Object.Equals compares boxed Integers by value and objects by their own Equals, so
            ' assigning an equal value raises no event.
            If (Not Object.Equals(_app, value)) Then
                _app = value
                OnPropertyChanged("App")
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property AssetId() As Integer
        Get
            Return _assetId
        End Get
        Set(ByVal value As Integer)
            If (Not Object.Equals(_assetId, value)) Then
                _assetId = value
                OnPropertyChanged("AssetId")
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property CustomField() As CustomField
        Get
            Return _customField
        End Get
        Set(ByVal value As CustomField)
            If (Not Object.Equals(_customField, value)) Then
                _customField = value
                OnPropertyChanged("CustomField")
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property CustomFieldValue() As CustomFieldValue
        Get
            Return _customFieldValue
        End Get
        Set(ByVal value As CustomFieldValue)
            If (Not Object.Equals(_customFieldValue, value)) Then
                _customFieldValue = value
            End If
            ' Unlike the other setters, the event is raised on every assignment, even when the
            ' value is unchanged, so the final assignment in the new-value path of
            ' CustomFieldValueString always notifies listeners.
            OnPropertyChanged("CustomFieldValue")
        End Set
    End Property

    ''' <summary>
    ''' Reads through CustomField, so it throws NullReferenceException when no field has been set,
    ''' as after the parameterless constructor.
    ''' </summary>
    Public ReadOnly Property CustomFieldName() As String
        Get
            Return CustomField.Name
        End Get
    End Property

    Public Property CustomFieldValueString() As String
        Get
            ' Returns an empty string when there is no value yet or when the type matches none of
            ' the four cases. Integers and currency use ToString, and dates use the current
            ' culture's short date pattern, so an integer value of 42 reads as "42".
            If (Not Me.CustomFieldValue Is Nothing) Then
                Select Case Me.CustomField.Type
                    Case CustomFieldType.cftString
                        Return CustomFieldValue.InputValueString
                    Case CustomFieldType.cftInteger
                        Return CustomFieldValue.InputValueInteger.ToString
                    Case CustomFieldType.cftDate
                        Return CustomFieldValue.InputValueDateTime.ToShortDateString
                    Case CustomFieldType.cftValuta
                        Return CustomFieldValue.InputValueDouble.ToString
                End Select
            End If
            Return ""
        End Get
        Set(ByVal value As String)
            ' A rejected value shows a message and leaves through Exit Property with nothing
            ' stored. A conversion that throws, such as CInt on non-numeric text, is caught below
            ' and its message is shown.
            Try
                If (Not Me.CustomFieldValue Is Nothing) Then
                    Select Case Me.CustomField.Type
                        Case CustomFieldType.cftString
                            ' Counts the characters of the text. With an InputLength of 10, a
                            ' 10-character text is stored and an 11-character one is rejected.
                            If (value.Count <= Me.CustomField.InputLength) Then
                                Me.CustomFieldValue.InputValueString = value
                            Else
                                MessageBox.Show("Value is out of length")
                                Exit Property
                            End If

                        Case CustomFieldType.cftInteger
                            ' Both limits are inclusive: with limits of 1 and 100, the text "100"
                            ' is stored and "101" is rejected.
                            If (CInt(value) >= CustomField.InputLoverLimit And CInt(value) <= CustomField.InputUpperLimit) Then
                                CustomFieldValue.InputValueInteger = CInt(value)
                            Else
                                MessageBox.Show("Value is out of Custom Field range")
                                Exit Property
                            End If

                        Case CustomFieldType.cftDate
                            ' The text is converted implicitly to compare with the date limits and
                            ' to be stored, so parsing follows the current culture and unparsable
                            ' text ends in the Catch.
                            If (value >= CustomField.DateInputLowerLimit And value <= CustomField.DateInputUpperLimit) Then
                                CustomFieldValue.InputValueDateTime = value
                            Else
                                MessageBox.Show("Value is out of Custom Field range")
                                Exit Property
                            End If

                        Case CustomFieldType.cftValuta
                            ' Currency shares the numeric limits InputLoverLimit and
                            ' InputUpperLimit, compared inclusively after implicit conversion of
                            ' the text.
                            If (value >= CustomField.InputLoverLimit And value <= CustomField.InputUpperLimit) Then
                                CustomFieldValue.InputValueDouble = value
                            Else
                                MessageBox.Show("Value is out of Custom Field range")
                                Exit Property
                            End If
                    End Select
                Else
                    ' With no value object yet, a new one is built and linked to the field by Id;
                    ' the type checks below mirror the branch above but write into fv.
                    Dim fv As New CustomFieldValue
                    fv.CustomFieldId = CustomField.Id
                    ' Set on every new value before its type-specific field, so values of non-date
                    ' types also carry this starting date.
                    fv.InputValueDateTime = "1.1.1900"
                    Select Case Me.CustomField.Type
                        Case CustomFieldType.cftString
                            If (value.Count <= Me.CustomField.InputLength) Then
                                fv.InputValueString = value
                                OnPropertyChanged("CustomFieldValue")
                                OnPropertyChanged("CustomFieldValueString")
                            Else
                                MessageBox.Show("Value is out of length")
                                Exit Property
                            End If

                        Case CustomFieldType.cftInteger
                            If (CInt(value) >= CustomField.InputLoverLimit And CInt(value) <= CustomField.InputUpperLimit) Then
                                fv.InputValueInteger = CInt(value)
                            Else
                                MessageBox.Show("Value is out of Custom Field range")
                                Exit Property
                            End If

                        Case CustomFieldType.cftDate
                            If (value >= CustomField.DateInputLowerLimit And value <= CustomField.DateInputUpperLimit) Then
                                fv.InputValueDateTime = value
                            Else
                                MessageBox.Show("Value is out of Custom Field range")
                                Exit Property
                            End If

                        Case CustomFieldType.cftValuta
                            If (value >= CustomField.InputLoverLimit And value <= CustomField.InputUpperLimit) Then
                                fv.InputValueDouble = value
                            Else
                                MessageBox.Show("Value is out of Custom Field range")
                                Exit Property
                            End If
                    End Select
                    ' This is reached only when the input passed its check, so a rejected value is
                    ' never added.
                    fv.AttachmentId = AssetId
                    ' Adds the value to App's collection before assigning CustomFieldValue, whose
                    ' setter then raises the change event; if App is Nothing, this throws into the
                    ' Catch.
                    App.CustomFieldValues.Add(fv)
                    CustomFieldValue = fv
                End If

            Catch ex As Exception
                ' Any exception from the setter, including conversion failures and missing
                ' references, ends here as a message box, and nothing is stored.
                MessageBox.Show(ex.Message)
            End Try

        End Set
    End Property

#End Region


#Region " Public Methods "

    ''' <summary>
    ''' Callers pass property names as string literals, so renaming a property means updating its
    ''' string as well.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal propName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propName))
    End Sub

#End Region


End Class

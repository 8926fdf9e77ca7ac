' Checks a WPF-bound value against a regular expression and, on mismatch, returns a failed
' ValidationResult carrying a configurable message. The constructors or the properties set the
' pattern, message and options, and Validate reads them each time it runs, so changes after
' construction take effect on the next validation.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Windows.Controls

Public Class RegexValidationRule
    Inherits ValidationRule

    Private m_errorMessage As String
    ''' <summary>
    ''' The default of None gives case-sensitive matching unless options are supplied.
    ''' </summary>
    Private m_regexOptions As RegexOptions = System.Text.RegularExpressions.RegexOptions.None
    Private m_regexText As String

    Public Sub New()
    End Sub

    Public Sub New(regexText As String)
        Me.RegexText = regexText
    End Sub

    Public Sub New(regexText As String, errorMessage As String)
        Me.New(regexText)
        Me.ErrorMessage = errorMessage
        Me.RegexOptions = m_regexOptions
    End Sub

    Public Sub New(regexText As String, errorMessage As String, regexOptions As RegexOptions)
        Me.New(regexText)
        Me.ErrorMessage = errorMessage
        Me.RegexOptions = regexOptions
    End Sub

    Public Property ErrorMessage As String
        Get
            Return m_errorMessage
        End Get
        Set(value As String)
            m_errorMessage = value
        End Set
    End Property

    Public Property RegexOptions As RegexOptions
        Get
            Return m_regexOptions
        End Get
        Set(value As RegexOptions)
            m_regexOptions = value
        End Set
    End Property

    Public Property RegexText As String
        Get
            Return m_regexText
        End Get
        Set(value As String)
            m_regexText = value
        End Set
    End Property

    Public Overrides Function Validate(value As Object, cultureInfo As CultureInfo) As ValidationResult
        Dim valid As Boolean = True

        ' A null or empty pattern means every value passes.
        If (Not String.IsNullOrEmpty(Me.RegexText)) Then
            ' Non-string values, including Nothing, are matched as an empty string. IsMatch
            ' succeeds on a match anywhere, so "\d" accepts "a1b" unless the pattern is anchored.
            valid = Regex.IsMatch(If(TryCast(value, String), String.Empty), Me.RegexText, Me.RegexOptions)
        End If

        ' The failure message is Nothing if ErrorMessage was never set.
        Return If(valid, ValidationResult.ValidResult, New ValidationResult(False, Me.ErrorMessage))
    End Function
End Class

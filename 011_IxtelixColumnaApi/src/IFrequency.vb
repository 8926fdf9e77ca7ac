' Declares the COM-visible record for one frequency entry: a number with a description in one
' language. The sample Key 16_D contains the sample Id 16 and Language D, the same pair
' IFrequencies.ItemByUk takes.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ComVisible(True)>
<Guid("4F661D0B-8F54-454A-A892-9FA66D0DD6EE")>
Public Interface IFrequency

    <DisplayName("Key")> _
    <Description("Feld: dhau_key. 16_D")> _
    ReadOnly Property Key() As String


    <DisplayName("Nummer")> _
    <Description("Feld: dhau_num. 16")> _
    ReadOnly Property Id() As Integer


    ''' <summary>
    ''' Holds a language key (dspr_key, per the description), so one frequency number has one row
    ''' per language.
    ''' </summary>
    <DisplayName("Sprache")> _
    <Description("Feld: dhau_spr. D [dspr_key]")> _
    Property Language() As String


    <DisplayName("Bezeichnung")> _
    <Description("Feld: dhau_bez. Jahr")> _
    Property Description() As String

#Region "Object Properties"
    ReadOnly Property Application() As Columna.Api.Application
#End Region

End Interface

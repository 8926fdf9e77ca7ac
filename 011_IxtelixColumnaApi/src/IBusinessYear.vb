' Declares one business year of the anl_ges table as a COM interface, with its date range, its
' Fibu connections and its period counts.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Geschäftsjahr
''' Tabelle: anl_ges
''' </summary>
<ComVisible(True)>
<Guid("1466360C-7E74-4F09-AD36-C3AC86109996")>
<Description("Tabelle: anl_ges")>
Public Interface IBusinessYear

#Region "Properties"

    ReadOnly Property Name As String
    ReadOnly Property FibuConnections As FibuConnections

    ''' <summary>
    ''' Unlike the other properties, the three period counts name no table field.
    ''' </summary>
    ReadOnly Property CountOfMonths As Integer


    ReadOnly Property CountOfQuarters As Integer


    ReadOnly Property CountOfSemesters As Integer


    <DisplayName("Key")>
    <Description("Feld: ages_key. 12_564")>
    ReadOnly Property Key As String

    <DisplayName("Nummer")>
    <Description("Feld: ages_num. 564")>
    ReadOnly Property Id() As Integer

    ''' <summary>
    ''' Beginning and Ending need not follow the calendar year: the samples run from 08.02.1997 to
    ''' 07.02.1998.
    ''' </summary>
    <DisplayName("Beginn")>
    <Description("Feld: ages_data. 08.02.1997")>
    Property Beginning() As Date

    <DisplayName("Ende")>
    <Description("Feld: ages_datb. 07.02.1998")>
    Property Ending() As Date

    ReadOnly Property Application As Application

#End Region

End Interface

' Declares the COM-visible master record of a client from anl_man, with the client's business
' years reached through its BusinessYears collection.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Mandanten-Stammdaten
''' Tabelle: anl_man
''' Primary key [aman_nr]. 
''' </summary>
<ComVisible(True)>
<Guid("52247D4A-8E45-493B-AD15-2CE95308F16E")>
Public Interface IClient

#Region "Properties"

    ReadOnly Property BusinessYears As BusinessYears

    ''' <summary>
    ''' Id is read-only and is the only numeric identifier here; IClients finds a client by it or by
    ''' Name.
    ''' </summary>
    <DisplayName("Key")>
    <Description("Feld: aman_key. 12")>
    ReadOnly Property Id As Integer

    <DisplayName("Mandanten-Name")>
    <Description("Feld: aman_name. Max Muster")>
    Property Name As String

    <DisplayName("Mandanten-Bezeichnung")>
    <Description("Feld: aman_bez. Neerach")>
    Property AdditionalText As String

    ReadOnly Property Application As Application

#End Region

End Interface

' A COM-visible interface with a fixed GUID that gives COM clients an App object and operations to
' set up connections, open the connection manager, import accounts and export bookings.
Imports System.Runtime.InteropServices

<ComVisible(True)>
<Guid("D62010ED-3FDF-4FFF-8B43-FACDEFAD6C45")>
Public Interface IColumnaInterface
#Region "Properties"

    Property App As Object

#End Region

    Sub SetupBaseConnection()
    Sub SetupConnection()
    Sub OpenConnectionManager()
    Sub ImportAccounts()
    Function Initialize() As Boolean
    Function ExportBuchung(docDate As DateTime, accountNr As String, contraAccountNr As String,
        text As String, credit As Single, Optional costCenterCode As String = "", Optional isCompound As Boolean = False) As Integer
End Interface

Imports System.Runtime.InteropServices
Imports Ixtelix.Columna.Api
Imports Ixtelix.ThirdParty.FibuInterface
Imports Ixtelix.ThirdParty.PreInterface

''' <summary>
''' Object should be instanced by default via reflection: 
''' <see cref="CreateInstance(Type)"/> 
''' Does not need a Guid, won't be instanced by column. It's just passed because of an
''' requirement that's irrelevant.
''' </summary>
''' <summary>
''' COM-visible entry point for the host. The host sets App and then calls Initialize before any
''' other member, because every member except App goes through _fibuUI, which only Initialize
''' creates.
''' </summary>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(IColumnaInterface))>
<ProgId("Columna.ColumnaFibuInterface")>
<Guid("dcf5554e-c941-4156-b8cb-11629923765f")>
Public Class ColumnaFibuInterface
    Implements IColumnaInterface

    Private _fibuType As Integer
    Private _app As Application

    Private Property IColumnaInterface_App As Object Implements IColumnaInterface.App
        Get
            Return _app
        End Get
        Set(value As Object)
            ' A value that is not an Application leaves _app as Nothing instead of throwing;
            ' IsReady then reports False.
            _app = TryCast(value, Application)
        End Set
    End Property

    ''' <summary>
    ''' The whole application is passed to the interface to read out settings, the businessyear to read the accounting range, for example.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public ReadOnly Property App As Application
        Get
            Return _app
        End Get
    End Property
    Private _fibuUI As FibuHandlerUI

    ''' <summary>
    ''' Interface checks for all needed connection information to read and write to the Fibuc database.
    ''' Connection setting are taken from an editor's UI.
    ''' Allows only single use of legacy fibuc database. Should be superseded by new connection logic.
    ''' This is mostly for the GetKonto and Buchen-method.
    ''' </summary>
    ''' <returns></returns>
    Public Function IsReady() As Boolean
        ' Uses And, not AndAlso, so the handler's FibuIsReady is evaluated even when _app is
        ' Nothing.
        Return _fibuUI.FibuIsReady() And _app IsNot Nothing
    End Function

    Public Sub SetupBaseConnection() Implements IColumnaInterface.SetupBaseConnection
        _fibuUI.SetupBaseConnection()
    End Sub

    Public Sub SetupConnection() Implements IColumnaInterface.SetupConnection
        _fibuUI.SetupManGjahr()
    End Sub

    Public Sub OpenConnectionManager() Implements IColumnaInterface.OpenConnectionManager
        _fibuUI.OpenConnectionManger()
    End Sub

    Public Sub ImportAccounts() Implements IColumnaInterface.ImportAccounts
        _fibuUI.OpenImportPoolAccDialog()
    End Sub

    ''' <summary>
    ''' To be executed before anything is done. Or should be. Don't trust columna
    ''' to do everything right, we need control to display messageboxes in our way.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' 
    Public Function Initialize() As Boolean Implements IColumnaInterface.Initialize
        ' The fibu type must be read before the handler is built, because the handler's
        ' constructor picks the query implementation from it and reads the connection at once.
        _fibuType = _app.GetFibuType()
        _fibuUI = New FibuHandlerUI(_app, _fibuType)
        ' sometimes the cursor gets stuck on the busy cursor...
        System.Windows.Input.Mouse.OverrideCursor = System.Windows.Input.Cursors.Arrow
        Return IsReady()
    End Function

    ''' <summary>
    ''' This is for a single account only without using a stream. Should probably deleted for the sake of consistency.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' preserve the signature: IColumnaInterface.ExportBuchung is a COM contract.
    ''' 
    Public Function ExportBuchung(ByVal docDate As Date, accountNr As String, contraAccountNr As String, text As String, credit As Single, Optional costCenterCode As String = "", Optional isCompound As Boolean = False) As Integer Implements IColumnaInterface.ExportBuchung
        ' Wraps the loose arguments in a Booking; DocNum and BookingType keep their defaults.
        Dim buch = New Booking() With {
            .DocumentDate = docDate,
            .Account = accountNr,
            .ContraAccount = contraAccountNr,
            .Description = text,
            .Amount = credit,
            .CostCenter = costCenterCode
        }
        ' Returns the number reported by the fibu, or QueryDenormalizer.BUCHUNG_FAILED (-7).
        Return _fibuUI.ExportBuchung(buch)
    End Function

    ''' <summary>
    ''' Returns the DocNum already on the booking, not the value reported by the fibu.
    ''' </summary>
    Public Function ExportBuchung(book As Booking) As Integer
        _fibuUI.ExportBuchung(book)
        Return book.DocNum
    End Function


End Class

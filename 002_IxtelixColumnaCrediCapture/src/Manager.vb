Imports System.IO
Imports System.Xml.Serialization
Imports Ixtelix.Columna.Api

''' <summary>
''' The CrediCapture manager the forms drive: it takes open invoices over as new assets or as
''' investments of an existing asset and reloads the open invoices from the accounting system.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)>
<System.Runtime.InteropServices.Guid("44E7B651-71C4-4650-B35E-EEC910BC5020")>
Public Class Manager
    Implements IManager

    ''' <summary>
    ''' The open invoices come from Topal (010), which references this part; its IManager is
    ''' therefore created by name.
    ''' </summary>
    Private Const AccountingManagerType As String = "Ixtelix.Columna.CrediCapture.Topal.TopalManager, Ixtelix.Columna.CrediCapture.Topal"
    ''' <summary>The setting that holds the last confirmed options as XML.</summary>
    Private Const OptionsSetting As String = "CrediCaptureOverTakeOptions"

    Private _overTakeOptions As OverTakeOptions

    Public Event CrediCaptureProgress As CrediCaptureProgress

    Public Property Application As Api.Application Implements IManager.Application
    ''' <summary>The asset the investments are taken onto; zero or less when there is none.</summary>
    Public Property AssetId As Integer
    ''' <summary>The host's window handle, owner of the accounting system's progress window.</summary>
    Public Property Handle As Integer

    ''' <summary>The options last saved by <see cref="SaveOverTakeOptions"/>, read on first use.</summary>
    Public Property OverTakeOptions As OverTakeOptions
        Get
            If _overTakeOptions Is Nothing Then
                Dim xml As String = Application.AnlProperties.GetPropertyValue(OptionsSetting, "")
                _overTakeOptions = If(xml = "", New OverTakeOptions(), CType(New XmlSerializer(GetType(OverTakeOptions)).Deserialize(New StringReader(xml)), OverTakeOptions))
                ' Only the keys are stored; the groups they name are what the options' controls bind.
                _overTakeOptions.Group = Application.Groups.FindByKey(_overTakeOptions.GroupKey)
                _overTakeOptions.SubGroup = Application.Groups.FindByKey(_overTakeOptions.SubGroupKey)
            End If
            Return _overTakeOptions
        End Get
        Set(value As OverTakeOptions)
            _overTakeOptions = value
        End Set
    End Property

    Public Sub SaveOverTakeOptions()
        Dim xml As New StringWriter()
        Dim serializer As New XmlSerializer(GetType(OverTakeOptions))
        serializer.Serialize(xml, OverTakeOptions)
        Application.AnlProperties.SetPropertyValue(OptionsSetting, xml.ToString())
        Application.AnlProperties.Save(False)
    End Sub

    ''' <summary>
    ''' Reloads the year's open invoices from the accounting system into Application.OpenInvoices.
    ''' </summary>
    Public Sub LoadOpenInvoices(handle As Integer) Implements IManager.LoadOpenInvoices
        Dim accounting = CType(Activator.CreateInstance(Type.GetType(AccountingManagerType, True), Application), IManager)
        accounting.LoadOpenInvoices(handle)
    End Sub

    ''' <summary>
    ''' Creates one asset per invoice in the options' group and subgroup. Each handler of
    ''' CrediCaptureProgress may cancel the rest; False when cancelled or an asset was not saved.
    ''' </summary>
    Public Function TakeInvoicesAsAsset(openInvoices As OpenInvoices, options As OverTakeOptions) As Boolean
        For Each invoice As OpenInvoice In openInvoices
            Dim asset As Asset = Application.Assets.AddNew()
            asset.GroupKey = options.GroupKey
            asset.SubGroupKey = options.SubGroupKey
            asset.Name = If(options.ApplySetBookingTextAsAssetName, invoice.Text, invoice.CreditorName)
            asset.PurchaseDate = invoice.InvoiceDate
            If Not Take(invoice, asset, options) Then Return False
            Dim cancel As Boolean = False
            RaiseEvent CrediCaptureProgress(invoice.Id, asset.Id, cancel)
            If cancel Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Takes the invoices onto the asset AssetId: its values grow as for a new asset and every
    ''' chosen accounting type gets a booking. Returns the keys of the new bookings.
    ''' </summary>
    Public Function TakeInvestmentsFromOP(openInvoices As OpenInvoices) As String()
        Dim asset As Asset = Application.Assets.ItemById(AssetId)
        Dim bookings As New List(Of Booking)
        For Each invoice As OpenInvoice In openInvoices
            Take(invoice, asset, OverTakeOptions)
            For Each type As AccountingType In {AccountingType.Anbu, AccountingType.Fibu, AccountingType.Kore}
                If Not invoice.ExistsAccountingType(type) Then Continue For
                Dim booking As Booking = Application.Bookings.AddNew()
                booking.AssetKey = asset.Key
                booking.EventType = CType([Enum].Parse(GetType(BookingEventType), type.ToString()), BookingEventType)
                booking.Amount = invoice.AmountExclVAT
                booking.Description = Left(invoice.Text, 50)
                booking.DocNum = invoice.DocId
                booking.DocumentDate = invoice.InvoiceDate
                booking.MutationDate = invoice.PostingDate
                booking.Account = invoice.AccountNr
                If OverTakeOptions.ImportPersonalAccount Then booking.ContraAccount = invoice.PersonAccountNr.ToString()
                bookings.Add(booking)
            Next
        Next
        Application.Bookings.Save(False)
        Return bookings.Select(Function(b) b.Key).ToArray()
    End Function

    ''' <summary>
    ''' Adds the invoice's net amount to the asset's chosen values and marks the invoice as taken
    ''' over by the asset (no longer shown); the edit view of the open invoices takes the ledger values
    ''' and the text back out (the accepted ledgers are noted on the invoice), not the other values.
    ''' </summary>
    Private Function Take(invoice As OpenInvoice, asset As Asset, options As OverTakeOptions) As Boolean
        Dim amount As Double = invoice.AmountExclVAT
        Dim accepted As AccountingType = AccountingType.None
        If options.ApplyAnbuInitialValue Then
            asset.AnbuInitialValue += amount
            asset.AnbuResidualValue = asset.AnbuInitialValue
            accepted = accepted Or AccountingType.Anbu
        End If
        If options.ApplyFibuInitialValue Then
            asset.FibuInitialValue += amount
            asset.FibuResidualValue = asset.FibuInitialValue
            accepted = accepted Or AccountingType.Fibu
        End If
        If options.ApplyBebuInitialValue Then
            asset.BebuInitialValue += amount
            asset.BebuResidualValue = asset.BebuInitialValue
            accepted = accepted Or AccountingType.Kore
        End If
        If options.ApplyPurchasePrice Then asset.PurchasePrice += amount
        If options.ApplyMarketValue Then asset.MarketValue += amount
        If options.ApplyInsuranceValue Then asset.InsuranceValue += amount
        If options.ApplySetOPTextAsComment Then asset.Description &= If(String.IsNullOrEmpty(asset.Description), "", vbCrLf) & invoice.Text.Replace(vbCrLf, "")
        If Not asset.Save(False) Then Return False
        invoice.Show = False
        invoice.OverTaken = True
        invoice.OverTakenDate = Date.Today
        invoice.AssetId = asset.Id
        invoice.AcceptedAccountingType = accepted
        Return invoice.Save(False)
    End Function

End Class

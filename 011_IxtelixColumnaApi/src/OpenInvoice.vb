' Wraps one row of the OpenInvoices data table as a COM-visible entity, with every field property
' reading and writing its column through GetRowValue and SetRowValue and passing a type-specific
' fallback value. Identity rests on Id alone: Equals, GetHashCode, Compare, the = and <> operators
' and ToString all derive from it. Changing any property of a new row stamps today into
' CreationDate while that date still holds an unset value. Asset resolves the linked asset through
' the manager's Assets table via AssetId, and ExistsAccountingType reads AcceptedAccountingType as
' a set of bit flags.
Imports System.ComponentModel
Imports Ixtelix.Data
Imports Ixtelix.Columna.Dal
Imports Ixtelix.Ces
Imports System.Runtime.InteropServices
Imports System.ComponentModel.DataAnnotations
Imports Ixtelix.Security
''' <summary>
''' Tabelle: OpenInvoices. Speichert die gefundenen OP aus der Fibu und den Status ob übernommen wird, wurde oder nicht.
''' </summary>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(IOpenInvoice))>
<Guid("3E49171A-DD12-4D00-9BB9-2C6D5F980EBA")>
<DisplayName("OpenInvoices")>
<Description("Tabelle: OpenInvoices. Speichert die gefundenen OP aus der Fibu und den Status ob übernommen wird, wurde oder nicht.")>
<GridEditable(False)>
<EntityClassMetadata(TableName:="OpenInvoices", DataTableName:="OpenInvoices", FilteringOnServer:=False, ConflictOption:=ConflictOption.OverwriteChanges)>
Public Class OpenInvoice
    Inherits DataRowObject(Of Application)
    Implements IOpenInvoice

#Region "Constructors"
    ''' <summary>
    ''' A public parameterless constructor is what lets COM clients create this class directly.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Binds the object to an existing DataRow and its application; being Friend, only code in this
    ''' assembly can wrap rows this way.
    ''' </summary>
    Friend Sub New(dataRow As DataRow, application As Application)
        MyBase.New(dataRow, application)
    End Sub
#End Region


#Region "--- Methods ------------------------------"
    Public ReadOnly Property Asset() As Asset
        Get
            ' The lookup runs again on every read and is not cached. Whatever ItemById yields for
            ' the current AssetId, including its fallback of 0, is returned unchanged.
            Return MyBase.Manager.Assets.ItemById(AssetId)
        End Get
    End Property

    ''' <summary>
    ''' Zeichenfolgendarstellung des aktuellen Objekts zurückgeben
    ''' </summary>
    Public Overrides Function ToString() As String
        ' Joins account number and Id with one space, so AccountNr "4711" and Id "R-100" give
        ' "4711 R-100". An empty AccountNr leaves a leading space, giving " R-100".
        Return AccountNr & " " & Id
    End Function

    ''' <summary>
    ''' Checks whether a given AccountingType is accepted by this OpenInvoice or not.
    ''' </summary>
    ''' <param name="accountingType">The AccountingType to be checked.</param>
    Public Function ExistsAccountingType(accountingType As AccountingType) As Boolean
        ' OR-ing adds no new bits only when every bit set in accountingType is already set in
        ' AcceptedAccountingType. With accepted = 3, type 2 gives 3 Or 2 = 3 and True, while type
        ' 4 gives 7 and False. A type of 0 always yields True.
        If (accountingType Or Me.AcceptedAccountingType) = Me.AcceptedAccountingType Then Return True
        Return False
    End Function

#End Region

#Region "--- Overrides ------------------------------"

    ''' <summary>
    ''' Alle referentiell abhängigen Daten löschen.
    ''' </summary>
    Protected Overrides Function DeleteReferenceData() As Boolean
        ' Reports success to the base class without touching any other table.
        Return True
    End Function

    ''' <summary>
    ''' Alle referentiell abhängigen Daten speichern.
    ''' </summary>
    Protected Overrides Function SaveReferenceData() As Boolean
        ' Reports success to the base class without writing anything beyond this row.
        Return True
    End Function

    ''' <summary>
    ''' Wird bei Änderung eines Werts aufgerufen.
    ''' </summary>
    ''' <param name="propertyName">Der geänderte Spaltenname</param>
    Protected Overrides Sub OnPropertyChanged(propertyName As String)
        ' Runs on any property change, not only changes to CreationDate. The 1900-01-01 value is
        ' the fallback of the CreationDate getter, and Date.MinValue is the empty Date. Only the
        ' date part of today is stored. Rows that are already persisted keep their date.
        If (Me.IsNew AndAlso (Me.CreationDate = #1/1/1900# Or Me.CreationDate = Date.MinValue)) Then
            ' Writes the column directly instead of through the CreationDate setter.
            Me.SetRowValue("CreationDate", Date.Today)
        End If
        ' The stamp is written before the base call, so the base handling already sees the row
        ' carrying it.
        MyBase.OnPropertyChanged(propertyName)
    End Sub

    ''' <summary>
    ''' Alles muß hier implementiert werden, was vor einem Änderungsspeichern überprüft und evtl. noch korrigiert werden muß
    ''' </summary>
    Protected Overrides Function Validating() As Boolean
        ' No checks are made, so every change passes to saving as it is.
        Return True
    End Function

#End Region

#Region " Vergleichsoperatoren (fürDictionary und ComparisonMaps) "

    ''' <summary>
    ''' Gibt an, ob dieses Objekt gleich dem angegebenen Objekt ist.
    ''' </summary>
    ''' <param name="obj">Das zu vergleichende Objekt</param>
    ''' <returns>True, wenn beide Objekte gleich sind</returns>
    ''' <remarks>
    ''' Vergleich erfolgt auf eindeutigen Primärschlüssel 'Id'.
    ''' </remarks>
    Public Overrides Function Equals(obj As Object) As Boolean
        ' GetType returns the runtime type even when called through MyBase. Because of that, an
        ' instance of a derived type never equals a plain OpenInvoice, and vice versa.
        If obj Is Nothing OrElse Not MyBase.GetType.Equals(obj.GetType) Then Return False
        Dim other As OpenInvoice = CType(obj, OpenInvoice)
        ' Uses VB's = on strings, so case handling follows the project's Option Compare setting.
        Return (Me.Id = other.Id)
    End Function

    ''' <summary>
    ''' Gibt an, ob objA und objB gleich sind
    ''' </summary>
    ''' <param name="a">Das erste zu vergleichende Objekt</param>
    ''' <param name="b">Das zweite zu vergleichende Objekt</param>
    ''' <returns>True, wenn beide Objekte gleich sind</returns>
    Public Overloads Shared Function Equals(a As Object, b As Object) As Boolean
        ' Nothing on either side gives False, so two Nothing arguments are not equal here.
        ' Arguments of different runtime types are rejected before any cast.
        If b Is Nothing OrElse a Is Nothing OrElse Not a.GetType.Equals(b.GetType) Then Return False
        Dim objA = CType(a, OpenInvoice)
        Dim objB = CType(b, OpenInvoice)
        ' Delegates to the instance override, so the Id comparison is the single rule for
        ' equality.
        Return objA.Equals(objB)
    End Function

    ''' <summary>
    ''' GetHashCode
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        ' Upper-casing makes Ids that differ only in case, such as "r-1" and "R-1", produce the
        ' same hash.
        Return Me.Id.ToUpperInvariant.GetHashCode
    End Function

    ''' <summary>
    ''' Nothing sorts before any instance, and two Nothing values are equal.
    ''' </summary>
    Public Overloads Shared Function Compare(ByVal a As OpenInvoice, ByVal b As OpenInvoice) As Integer
        If a Is Nothing Then
            If b Is Nothing Then Return 0
            Return -1
        Else
            If b Is Nothing Then Return 1
            ' String.CompareTo compares Ids as text using the current culture, so "10" sorts
            ' before "9".
            Return a.Id.CompareTo(b.Id)
        End If
    End Function
    ''' <summary>
    '''  Operatordefinition ==
    ''' </summary>
    ''' <param name="objA">object A</param>
    ''' <param name="objB">object B</param>
    ''' <returns>Boolean</returns>
    Public Shared Operator =(ByVal objA As OpenInvoice, ByVal objB As OpenInvoice) As Boolean
        ' A left-hand Nothing equals only Nothing.
        If objA Is Nothing Then Return objB Is Nothing
        ' A Nothing on the right reaches the Equals override, which returns False for it.
        Return objA.Equals(objB)
    End Operator
    ''' <summary>
    '''  Operatordefinition !=
    ''' </summary>
    ''' <param name="objA">object A</param>
    ''' <param name="objB">object B</param>
    ''' <returns>Boolean</returns>
    Public Shared Operator <>(ByVal objA As OpenInvoice, ByVal objB As OpenInvoice) As Boolean
        ' Always the opposite of =.
        If objA Is Nothing Then Return objB IsNot Nothing
        ' A Nothing on the right reaches the Equals override, which gives False, so the result
        ' here is True.
        Return Not objA.Equals(objB)
    End Operator

#End Region

#Region "--- Properties ------------------------------"

#Region "Feldeigenschaften"
    ''' <summary>Eindeutiger Schlüssel (Primärschlüssel)</summary>
    <DisplayName("Key")>
    <Description("Feld: oin_Key. Eindeutiger Schlüssel (Primärschlüssel)")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_Key", Usage:=Usage.Always, MaxLength:=50)>
    <Editable(True)>
    <Browsable(True)>
    Public ReadOnly Property Key() As String Implements IOpenInvoice.Key
        Get
            ' There is no setter here, so Key can only be read; it falls back to an empty string.
            ' OpenInvoices.ItemByKey searches on this value.
            Return Me.GetRowValue("Key", "")
        End Get
    End Property

    ''' <summary>Kontonummer anhand der der OP gefunden wurde</summary>
    <DisplayName("AccountNr")>
    <Description("Feld: oin_AccountNr. Kontonummer anhand der der OP gefunden wurde")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_AccountNr", Usage:=Usage.Always, MaxLength:=50)>
    <Editable(True)>
    <Browsable(True)>
    Public Property AccountNr() As String Implements IOpenInvoice.AccountNr
        Get
            Return Me.GetRowValue("AccountNr", "")
        End Get
        Set(value As String)
            Me.SetRowValue("AccountNr", value)
        End Set
    End Property

    ''' <summary>OP-Nummer</summary>
    <DisplayName("OPNumber")>
    <Description("Feld: oin_Number. OP-Nummer")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_Number", Usage:=Usage.Always, MaxLength:=50, IsPrimaryKey:=True, IsUnique:=True)>
    <Editable(True)>
    <Browsable(True)>
    Public Property Id() As String Implements IOpenInvoice.Id
        Get
            ' Falls back to "0" rather than an empty string. The metadata marks oin_Number as
            ' primary key and unique. Since hashing and equality depend on Id, changing it on an
            ' object already held in a dictionary or hash set makes it unreachable there.
            Return Me.GetRowValue("Id", "0")
        End Get
        Set(value As String)
            Me.SetRowValue("Id", value)
        End Set
    End Property

    ''' <summary>Text des OP aus der Fibu</summary>
    <DisplayName("OPText")>
    <Description("Feld: oin_Text. Text des OP aus der Fibu")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_Text", Usage:=Usage.Always, MaxLength:=255)>
    <Editable(True)>
    <Browsable(True)>
    Public Property Text() As String Implements IOpenInvoice.Text
        Get
            ' Falls back to an empty string; the metadata allows up to 255 characters.
            Return Me.GetRowValue("Text", "")
        End Get
        Set(value As String)
            Me.SetRowValue("Text", value)
        End Set
    End Property

    ''' <summary>Name des Kreditors</summary>
    <DisplayName("CreditorName")>
    <Description("Feld: oin_CreditorName. Name des Kreditors")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_CreditorName", Usage:=Usage.Always, MaxLength:=250)>
    <Editable(True)>
    <Browsable(True)>
    Public Property CreditorName() As String Implements IOpenInvoice.CreditorName
        Get
            ' Falls back to an empty string; the metadata allows up to 250 characters.
            Return Me.GetRowValue("CreditorName", "")
        End Get
        Set(value As String)
            Me.SetRowValue("CreditorName", value)
        End Set
    End Property

    ''' <summary>Rechnungsdatum</summary>
    <DisplayName("InvoiceDate")>
    <Description("Feld: oin_InvoiceDate. Rechnungsdatum")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_InvoiceDate", Usage:=Usage.Always)>
    <Editable(True)>
    <Browsable(True)>
    Public Property InvoiceDate() As Date Implements IOpenInvoice.InvoiceDate
        Get
            ' 1900-01-01 at midnight serves as the "no date" fallback for every date column of
            ' this class.
            Return Me.GetRowValue("InvoiceDate", New Date(1900, 1, 1, 0, 0, 0))
        End Get
        Set(value As Date)
            Me.SetRowValue("InvoiceDate", value)
        End Set
    End Property

    ''' <summary>Buchungsdatum</summary>
    <DisplayName("PostingDate")>
    <Description("Feld: oin_PostingDate. Buchungsdatum")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_PostingDate", Usage:=Usage.Always)>
    <Editable(True)>
    <Browsable(True)>
    Public Property PostingDate() As Date Implements IOpenInvoice.PostingDate
        Get
            ' Uses the same 1900-01-01 fallback as InvoiceDate.
            Return Me.GetRowValue("PostingDate", New Date(1900, 1, 1, 0, 0, 0))
        End Get
        Set(value As Date)
            Me.SetRowValue("PostingDate", value)
        End Set
    End Property

    ''' <summary>Buchungs-Betrag ohne MwSt.</summary>
    <DisplayName("AmountExclVAT")>
    <Description("Feld: oin_AmountExclVAT. Buchungs-Betrag ohne MwSt.")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_AmountExclVAT", Usage:=Usage.Always)>
    <Editable(True)>
    <Browsable(True)>
    Public Property AmountExclVAT() As Double Implements IOpenInvoice.AmountExclVAT
        Get
            ' Amounts are held as Double and fall back to 0.0.
            Return Me.GetRowValue("AmountExclVAT", 0.0)
        End Get
        Set(value As Double)
            Me.SetRowValue("AmountExclVAT", value)
        End Set
    End Property

    ''' <summary>Rechnungsbetrag</summary>
    <DisplayName("InvoiceAmount")>
    <Description("Feld: oin_InvoiceAmount. Rechnungsbetrag")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_InvoiceAmount", Usage:=Usage.Always)>
    <Editable(True)>
    <Browsable(True)>
    Public Property InvoiceAmount() As Double Implements IOpenInvoice.InvoiceAmount
        Get
            ' Falls back to 0.0, exactly as AmountExclVAT does.
            Return Me.GetRowValue("InvoiceAmount", 0.0)
        End Get
        Set(value As Double)
            Me.SetRowValue("InvoiceAmount", value)
        End Set
    End Property

    ''' <summary>Nummer des Personenkonto</summary>
    <DisplayName("PersonAccountNr")>
    <Description("Feld: oin_PersonAccountNr. Nummer des Personenkonto")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_PersonAccountNr", Usage:=Usage.Always)>
    <Editable(True)>
    <Browsable(True)>
    Public Property PersonAccountNr() As Integer Implements IOpenInvoice.PersonAccountNr
        Get
            ' Stored as Integer, unlike the String AccountNr, and falls back to 0.
            Return Me.GetRowValue("PersonAccountNr", 0)
        End Get
        Set(value As Integer)
            Me.SetRowValue("PersonAccountNr", value)
        End Set
    End Property

    ''' <summary>Belegnummer</summary>
    <DisplayName("DocId")>
    <Description("Feld: oin_DocId. Belegnummer")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_DocId", Usage:=Usage.Always)>
    <Editable(True)>
    <Browsable(True)>
    Public Property DocId() As Integer Implements IOpenInvoice.DocId
        Get
            ' Falls back to 0.
            Return Me.GetRowValue("DocId", 0)
        End Get
        Set(value As Integer)
            Me.SetRowValue("DocId", value)
        End Set
    End Property

    ''' <summary>Datum an dem der OP Importiert oder erfasst wurde.</summary>
    <DisplayName("CreationDate")>
    <Description("Feld: oin_CreationDate. Datum an dem der OP Importiert oder erfasst wurde.")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_CreationDate", Usage:=Usage.Always)>
    <Editable(True)>
    <Browsable(True)>
    Public Property CreationDate() As Date Implements IOpenInvoice.CreationDate
        Get
            ' Returns 1900-01-01 when no value is present, which is exactly the value
            ' OnPropertyChanged treats as unset on new rows.
            Return Me.GetRowValue("CreationDate", New Date(1900, 1, 1, 0, 0, 0))
        End Get
        Set(value As Date)
            Me.SetRowValue("CreationDate", value)
        End Set
    End Property

    ''' <summary>Wird der OP als Anlage übernommen? Oder, wenn ein datum gesetzt ist, wurde er übernommen.</summary>
    <DisplayName("OverTaken")>
    <Description("Feld: oin_overtaken. Wird der OP als Anlage übernommen? Oder, wenn ein datum gesetzt ist, wurde er übernommen.")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_overtaken", Usage:=Usage.Always)>
    <Editable(True)>
    <Browsable(True)>
    Public Property OverTaken() As Boolean Implements IOpenInvoice.OverTaken
        Get
            ' Falls back to False.
            Return Me.GetRowValue("OverTaken", False)
        End Get
        Set(value As Boolean)
            Me.SetRowValue("OverTaken", value)
        End Set
    End Property

    ''' <summary>OP anzeigen</summary>
    <DisplayName("Show")>
    <Description("Feld: oin_Show. OP anzeigen")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_Show", Usage:=Usage.Always)>
    <Editable(True)>
    <Browsable(True)>
    Public Property Show() As Boolean Implements IOpenInvoice.Show
        Get
            ' Falls back to False.
            Return Me.GetRowValue("Show", False)
        End Get
        Set(value As Boolean)
            Me.SetRowValue("Show", value)
        End Set
    End Property

    ''' <summary>Datum, wann der OP als Anlage übernommen wurde</summary>
    <DisplayName("OverTakenDate")>
    <Description("Feld: oin_OverTakenDate. Datum, wann der OP als Anlage übernommen wurde")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_OverTakenDate", Usage:=Usage.Always)>
    <Editable(True)>
    <Browsable(True)>
    Public Property OverTakenDate() As Date Implements IOpenInvoice.OverTakenDate
        Get
            ' Falls back to the 1900-01-01 date; nothing in this class keeps it in step with
            ' OverTaken.
            Return Me.GetRowValue("OverTakenDate", New Date(1900, 1, 1, 0, 0, 0))
        End Get
        Set(value As Date)
            Me.SetRowValue("OverTakenDate", value)
        End Set
    End Property

    ''' <summary>Eindeutige Nummer der Anlage, die durch diesen OP erstellt wurde. Tabelle anl_str Spalte astr_num</summary>
    <DisplayName("AssetId")>
    <Description("Feld: oin_assetid. Eindeutige Nummer der Anlage, die durch diesen OP erstellt wurde. Tabelle anl_str Spalte astr_num")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_assetid", Usage:=Usage.Always)>
    <Editable(True)>
    <Browsable(True)>
    Public Property AssetId() As Integer Implements IOpenInvoice.AssetId
        Get
            ' Falls back to 0. The Asset property resolves through this value, and the
            ' OpenInvoices per-asset constructor filters on this column.
            Return Me.GetRowValue("AssetId", 0)
        End Get
        Set(value As Integer)
            Me.SetRowValue("AssetId", value)
        End Set
    End Property

    ''' <summary>Gibt für welche Buchhaltungstypen die anfangswerte übernomen wurden</summary>
    <DisplayName("AcceptedAccountingType")>
    <Description("Feld: oin_AcceptedAccountingType. Speichert für welche Buchhaltungstypen die anfangswerte übernomen wurden Anbu Fibu oder und Kore.")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_AcceptedAccountingType", Usage:=Usage.Always)>
    <Editable(True)>
    <Browsable(True)>
    Public Property AcceptedAccountingType() As Integer Implements IOpenInvoice.AcceptedAccountingType
        Get
            ' Holds the bit set that ExistsAccountingType tests; for example, 3 means both the 1
            ' and 2 bits are set.
            Return Me.GetRowValue("AcceptedAccountingType", 0)
        End Get
        Set(value As Integer)
            Me.SetRowValue("AcceptedAccountingType", value)
        End Set
    End Property

    ''' <summary>Speichert woher die Daten kommen: 1 = Aus Fibu übernommen, 2 = Manuell erfasst</summary>
    <DisplayName("Source")>
    <Description("Feld: oin_Source. Speichert woher die Daten kommen: 1 = Aus Fibu übernommen, 2 = Manuell erfasst")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="oin_Source", Usage:=Usage.Always)>
    <Editable(True)>
    <Browsable(True)>
    Public Property Source() As Integer Implements IOpenInvoice.Source
        Get
            ' Falls back to 0, which is neither of the two values the description lists.
            Return Me.GetRowValue("Source", 0)
        End Get
        Set(value As Integer)
            Me.SetRowValue("Source", value)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Obsolete with False only produces a compiler warning, and the getter still returns the
    ''' manager.
    ''' </summary>
    <Browsable(False)>
    <[ReadOnly](True)>
    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine _
              & "Please use the ""Manager"" property from now on!", False)>
    Public Overloads ReadOnly Property Application() As Application Implements IOpenInvoice.Application
        Get
            Return MyBase.Manager
        End Get
    End Property

    ''' <summary>
    ''' Browsable(True) keeps the object itself visible as a property value to designers and
    ''' property-based tools.
    ''' </summary>
    <Browsable(True)>
    <[ReadOnly](True)>
    Public ReadOnly Property Myself() As OpenInvoice
        Get
            Return Me
        End Get
    End Property

#End Region

End Class

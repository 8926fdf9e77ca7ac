Option Explicit On
Option Strict On

Imports System.Runtime.InteropServices

Imports Ixtelix.Data

' Abschreibungsvorschl, Buchungen und Mitteilungen
<ComVisible(True), Guid("0B3D2B40-E637-424A-A967-434933A945BA"), ClassInterface(ClassInterfaceType.None), ComDefaultInterface(GetType(IBooking))>
<System.ComponentModel.DisplayName("Abschreibungsvorschl, Buchungen und Mitteilungen")>
<System.ComponentModel.Description("Tabelle: anl_ere. Ereignisse")>
<GridEditable(False)>
<EntityClassMetadata(TableName:="anl_ere", DataTableName:="Bookings",
                     ConflictOption:=System.Data.ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class Booking
    Inherits DataRowObject(Of Application)
    Implements IBooking
    Implements IComparable(Of Booking)

    ''' <summary>
    ''' A public parameterless constructor is needed for COM clients to create the class, since it
    ''' is ComVisible and has no class interface of its own. It only defers to the base constructor
    ''' and sets no column.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' This wraps an existing DataRow, with parent as the owning Application returned by
    ''' Manager.
    ''' </summary>
    Friend Sub New(dataRow As DataRow, parent As Application)
        ' This is Friend, so only code in this assembly can wrap an existing row. COM and outside
        ' callers reach new instances only through the parameterless constructor above.
        MyBase.New(dataRow, parent)
    End Sub

    ''' <summary>
    ''' Because the equality check compares Doubles exactly, a value that differs only in a late
    ''' decimal still counts as a change. For example, writing Anbu = 1800 on a Fibu row whose
    ''' Amount is already 1800 still writes both columns, because the type differs.
    ''' </summary>
    Public Property Anbu As Double
        Set(value As Double)
            ' This writes two columns. EventType becomes Anbu and Amount becomes value.
            ' Nothing happens when the row is already Anbu with exactly this amount, so no
            ' change is reported then. Setting Anbu on a Fibu row turns it into an Anbu row,
            ' and Fibu then reads 0.
            If Me.EventType <> BookingEventType.Anbu OrElse Me.Amount <> value Then
                ' The type is written before the amount. Anything that reacts to the EventType
                ' change then already sees the row as Anbu before Amount is touched.
                Me.EventType = BookingEventType.Anbu
                ' This writes the shared column directly through the Amount property. Fibu and
                ' Kore read 0 from now on, since EventType no longer matches them.
                Me.Amount = value
                ' Only the name "Anbu" is reported. The override below passes it straight to the
                ' base, and Fibu or Kore may also read differently now without being named here.
                Me.OnPropertyChanged("Anbu")
            End If
        End Set
        Get
            ' Anbu, Fibu and Kore all share the one Amount column, and EventType decides which
            ' one shows it. For example, a Kore row with Amount 1800 reads Kore = 1800, Anbu =
            ' 0 and Fibu = 0.
            If Me.EventType = BookingEventType.Anbu Then Return Me.Amount Else Return 0
        End Get
    End Property

    ''' <summary>
    ''' This is the second of the three typed views over Amount. A row shows a value under Fibu only
    ''' while its stored letter converts to BookingEventType.Fibu.
    ''' </summary>
    Public Property Fibu As Double
        Set(value As Double)
            ' This works like Anbu. It sets EventType to Fibu and writes into the shared
            ' Amount column. It is skipped only when both the type and the amount already
            ' match.
            If Me.EventType <> BookingEventType.Fibu OrElse Me.Amount <> value Then
                ' The event type changes first, so a row that was Kore with Amount 500 stops
                ' reading Kore = 500 before the new amount is stored.
                Me.EventType = BookingEventType.Fibu
                ' If the caller writes the same number the row already held under another type,
                ' the Amount column keeps its value and only the letter changes.
                Me.Amount = value
                ' Only "Fibu" is reported, so GroupNr is updated only if the EventType write above
                ' reports "EventType" on its own.
                Me.OnPropertyChanged("Fibu")
            End If
        End Set
        Get
            ' EventType is converted from the stored letter on every read. For example, a row
            ' holding "f" reads Fibu here, just like "F".
            If Me.EventType = BookingEventType.Fibu Then Return Me.Amount Else Return 0
        End Get
    End Property

    ''' <summary>
    ''' This is the third typed view over Amount. Writing Kore on any row, a Message row included,
    ''' turns it into a Kore row.
    ''' </summary>
    Public Property Kore As Double
        Set(value As Double)
            ' This works like Anbu. It sets EventType to Kore and writes into the shared
            ' Amount column. It is skipped only when both the type and the amount already
            ' match.
            If Me.EventType <> BookingEventType.Kore OrElse Me.Amount <> value Then
                ' Setting the type to Kore makes the stored letter "B" through ConvertEventType.
                Me.EventType = BookingEventType.Kore
                ' A negative or zero value is stored as given. Nothing in this setter limits the
                ' range.
                Me.Amount = value
                ' This notification names "Kore", so the GroupNr rule for "EventType" in
                ' OnPropertyChanged is not reached by this call.
                Me.OnPropertyChanged("Kore")
            End If
        End Set
        Get
            ' A Message row, or one whose letter reads as another type, returns 0 here even when
            ' Amount holds a value.
            If Me.EventType = BookingEventType.Kore Then Return Me.Amount Else Return 0
        End Get
    End Property

    ''' <summary>
    ''' This is private and carries no metadata attributes, unlike the public column properties
    ''' below. It reads and writes an Integer column under the key "NotInUseGes".
    ''' </summary>
    Private Property NotInUseGes As Integer
        Set(value As Integer)
            ' The value is passed unchanged to the row under the key "NotInUseGes".
            SetRowValue(Of Integer)("NotInUseGes", value)
        End Set
        Get
            ' No fallback argument is passed here, unlike the public column getters.
            Return GetRowValue(Of Integer)("NotInUseGes")
        End Get
    End Property

    ''' <summary>
    ''' This override runs for every property name reported by this class, and it runs before the
    ''' base notification.
    ''' </summary>
    Protected Overrides Sub OnPropertyChanged(propertyName As String)
        ' The property name is matched as an exact string, so only the literal "EventType"
        ' triggers the group update.
        Select Case propertyName
            ' GroupNr follows from the event type only when "EventType" itself is reported
            ' here. Reporting "Anbu", "Fibu" or "Kore" does not touch GroupNr.
            Case "EventType"
                ' The mapping is Anbu to 1, Fibu to 2 and Kore to 3. A Message, or any other
                ' type, leaves GroupNr as it was.
                Select Case EventType
                    ' EventType is read back from the column here, so the letter just stored
                    ' decides the group. A row whose letter is unknown reads as Anbu and gets
                    ' GroupNr 1.
                    Case BookingEventType.Kore
                        ' For example, after Kore = 1800 on a new row, a reported "EventType"
                        ' leads here, and GroupNr becomes 3.
                        Me.GroupNr = 3
                    ' Anbu includes every code that ConvertEventType falls back on, not only the
                    ' letter "C".
                    Case BookingEventType.Anbu
                        ' Assigning GroupNr goes through its own setter, which writes the
                        ' "GroupNr" column.
                        Me.GroupNr = 1
                    ' A row holding "F" or "f" reaches this case.
                    Case BookingEventType.Fibu
                        ' Fibu rows always get 2 by this path, whatever GroupNr held before.
                        Me.GroupNr = 2
                End Select
            ' Every name other than "EventType", such as "Amount" or "Description", goes on to the
            ' base notification unchanged.
            Case Else
        End Select

        ' The group number is set before the base notification runs, so listeners already see
        ' the matching GroupNr.
        MyBase.OnPropertyChanged(propertyName)
    End Sub

    ''' <summary>
    ''' This converts the stored letter code into the enum, and the EventType getter calls it on
    ''' every read.
    ''' </summary>
    Public Shared Function ConvertEventType(type As String) As BookingEventType
        ' Matching ignores case, so "f" and "F" both give Fibu. A Nothing argument throws on
        ' ToUpperInvariant.
        Select Case type.ToUpperInvariant
            ' The input is upper-cased before matching, so each case needs to list only the
            ' upper-case letter.
            Case "C"
                ' This code and the fallback both give Anbu, so Anbu covers more stored values
                ' than any other type.
                Return BookingEventType.Anbu
            Case "F"
                ' An input of "F" or "f" gives Fibu.
                Return BookingEventType.Fibu
            Case "B"
                ' "B" maps to Kore, and ConvertEventType(BookingEventType.Kore) gives "B" back.
                Return BookingEventType.Kore
            ' A Message row has no typed amount property. Anbu, Fibu and Kore all read 0 while the
            ' letter is "M".
            Case "M"
                ' The Message result never changes GroupNr in OnPropertyChanged, since it has no
                ' case there.
                Return BookingEventType.Message
            ' Any code other than C, F, B or M falls back to Anbu. Reading EventType therefore
            ' never fails on an unknown code, but it cannot tell such a code apart from a real
            ' "C".
            Case Else
                ' Input with surrounding spaces, such as " F", does not match any case and also
                ' lands here.
                Return BookingEventType.Anbu
        End Select
    End Function

    ''' <summary>
    ''' This is the reverse of the string overload, and it always writes upper-case letters. A
    ''' value read as "f" is written back as "F".
    ''' </summary>
    Public Shared Function ConvertEventType(eventType As BookingEventType) As String
        ' For the four listed values, converting to a letter and back gives the same enum value.
        ' For example, Kore gives "B", and "B" gives Kore.
        Select Case eventType
            Case BookingEventType.Anbu
                ' Anbu always writes "C", even when the row was read from an unknown code that
                ' fell back to Anbu.
                Return "C"
            Case BookingEventType.Fibu
                ' "F" is written in upper case, so a stored "f" becomes "F" on the next write of
                ' EventType.
                Return "F"
            Case BookingEventType.Kore
                ' Kore is written as "B", the same letter AccountingTypeStrConverter gives for
                ' AccountingType.Kore.
                Return "B"
            Case BookingEventType.Message
                ' Message has a letter here but no counterpart in AccountingTypeStrConverter.
                Return "M"
            ' Event types with no letter give Nothing, and the EventType setter then stores
            ' Nothing in the column.
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' This uses the same letters as ConvertEventType, so an AccountingType code can be
    ''' compared directly with the stored event code. Message has no AccountingType counterpart
    ''' here, and any other value gives Nothing.
    ''' </summary>
    Public Shared Function AccountingTypeStrConverter(accountingType As AccountingType) As String
        ' The result can be compared directly with the letter that the EventType setter stores.
        Select Case accountingType
            Case AccountingType.Anbu
                ' AccountingType.Anbu gives "C", the same letter
                ' ConvertEventType(BookingEventType.Anbu) gives.
                Return "C"
            Case AccountingType.Fibu
                ' AccountingType.Fibu gives "F", matching the Fibu event letter.
                Return "F"
            Case AccountingType.Kore
                ' AccountingType.Kore gives "B", matching the Kore event letter.
                Return "B"
            Case Else
                ' A Nothing result matches no stored letter when compared with "=", so callers
                ' comparing codes get False for unlisted types.
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' This maps an AccountingType straight to the enum, without going through a letter.
    ''' </summary>
    Public Shared Function AccountingTypeEventTypeConverter(accountingType As AccountingType) As BookingEventType
        Select Case accountingType
            Case AccountingType.Anbu
                ' Together with the Anbu setter, this lets a caller turn AccountingType.Anbu into
                ' the type a row should take.
                Return BookingEventType.Anbu
            Case AccountingType.Fibu
                ' AccountingType.Fibu gives BookingEventType.Fibu, so a row set to it reads its
                ' amount through Fibu.
                Return BookingEventType.Fibu
            Case AccountingType.Kore
                ' AccountingType.Kore gives BookingEventType.Kore, which OnPropertyChanged maps to
                ' GroupNr 3.
                Return BookingEventType.Kore
            ' The fallback to Anbu matches the string overload of ConvertEventType, so an
            ' unlisted AccountingType is treated as Anbu.
            Case Else
                ' Here the two AccountingType converters differ for an unlisted value: the string
                ' converter gives Nothing, while this one gives Anbu.
                Return BookingEventType.Anbu
        End Select
    End Function

    ''' <summary>
    ''' The text shown for a record comes only from Description. Id, amounts and type are not part
    ''' of it.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' Only descriptions longer than 15 characters are cut. For example, a 20-character
        ' text becomes its first 15 characters plus " ...", which is 19 characters. A text of
        ' 15 characters or fewer is returned whole.
        If Me.Description.Length > 15 Then
            ' Substring starts at 0 and takes 15 characters, which the length check above
            ' guarantees exist.
            Return Me.Description.Substring(0, 15) & " ..."
        Else
            ' An empty Description gives an empty string here.
            Return Me.Description
        End If
    End Function

    ''' <summary>
    ''' No checks are made here, and every record passes.
    ''' </summary>
    Protected Overrides Function Validating() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns True without any work.
    ''' </summary>
    Protected Overrides Function DeleteReferenceData() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns True without any work.
    ''' </summary>
    Protected Overrides Function SaveReferenceData() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Nothing sorts before any record, and two Nothing values are equal. Otherwise records are
    ''' ordered by Id, so Id 7 sorts before Id 12.
    ''' </summary>
    Public Shared Function Compare(a As Booking, b As Booking) As Integer
        ' A Nothing argument on either side is handled before Id is read, so Compare never reads
        ' Id on Nothing.
        If a Is Nothing Then
            ' Two Nothing values tie, so sorting keeps them together at the front.
            If b Is Nothing Then
                Return 0
            Else
                ' Nothing sorts first. For example, Compare(Nothing, record) gives -1.
                Return -1
            End If
        Else
            If b Is Nothing Then
                ' This mirrors the branch above, so the order stays symmetric.
                Return 1
            Else
                ' Records with equal Id compare as 0 even if every other column differs, which is
                ' the same rule the = operator uses.
                Return a.Id.CompareTo(b.Id)
            End If
        End If
    End Function

    ''' <summary>
    ''' In Visual Basic, "=" between two Booking values now calls this operator. Use "Is" to test
    ''' whether two variables hold the same instance.
    ''' </summary>
    Public Shared Operator =(objA As Booking, objB As Booking) As Boolean
        ' Nothing equals only Nothing. Two records are equal when their Id values match, even
        ' if they are different instances.
        If objA Is Nothing Or objB Is Nothing Then Return objA Is objB
        ' Both arguments are non-Nothing at this point, so Id is read on each of them.
        If objA.Id = objB.Id Then Return True
        ' Different Id values mean unequal, for example 7 and 12.
        Return False
    End Operator

    ''' <summary>
    ''' This keeps "&lt;&gt;" consistent with "=", so for any two arguments exactly one of them is
    ''' True.
    ''' </summary>
    Public Shared Operator <>(objA As Booking, objB As Booking) As Boolean
        ' The Nothing rule matches =, so a record and Nothing are unequal. For two records the
        ' result is the opposite of =, based on Id.
        If objA Is Nothing Or objB Is Nothing Then Return objA IsNot objB
        ' Both arguments are non-Nothing here, and the Ids are compared directly.
        If objA.Id <> objB.Id Then Return True
        ' Equal Id values give False, even for two separate instances.
        Return False
    End Operator

    ''' <summary>
    ''' Comparing with Nothing returns 1, so this record sorts after it.
    ''' </summary>
    Public Overloads Function CompareTo(other As Booking) As Integer Implements IComparable(Of Booking).CompareTo
        ' Me is passed as the first argument, so sorting a List(Of Booking) with its default
        ' comparer orders records by ascending Id.
        Return Compare(Me, other)
    End Function

    #Region "/* KEY Columna.Api.Structure.DEF.KeyGenerator */"

    #Region "/* KEY Fields Columna.Api.Structure.DEF.KeyGenerator */"

    ''' <summary>
    ''' Feld: aere_key. F_12_45_9000_2
    ''' </summary>
    <System.ComponentModel.DisplayName("Key")>
    <System.ComponentModel.Description("Feld: aere_key. F_12_45_9000_2")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_key")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public ReadOnly Property Key As String Implements IBooking.Key
        Get
            ' The key is read-only here and limited to 50 characters by its metadata.
            Return GetRowValue(Of String)("Key", "")
        End Get
    End Property

    ''' <summary>
    ''' Feld: aere_num. 2
    ''' </summary>
    <System.ComponentModel.DisplayName("Nummer")>
    <System.ComponentModel.Description("Feld: aere_num. 2")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_num", IsPrimaryKey:=True, IsUnique:=True)>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public ReadOnly Property Id As Integer Implements IBooking.Id
        Get
            ' Id is the primary key, and Compare, = and <> all use it. It is read-only in this
            ' class.
            Return GetRowValue(Of Integer)("Id", 0)
        End Get
    End Property
    #End Region

    #Region "Standard Fields Columna.Api.Structure.DEF.KeyGenerator"

    ''' <summary>
    ''' Feld: aere_art. "F=Fibu-Abschreibung; B=Bebu-Abschreibung; M=Mitteilung"
    ''' </summary>
    <System.ComponentModel.DisplayName("Ereignisart")>
    <System.ComponentModel.Description("Feld: aere_art. ""F=Fibu-Abschreibung; B=Bebu-Abschreibung; M=Mitteilung""")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=5, IsUnique:=True,
        FieldName:="aere_art")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property EventType As BookingEventType Implements IBooking.EventType
        Get
            ' The column holds a letter code, and the property converts it both ways. Because
            ' unknown codes read as Anbu, reading a value and writing it back can change the
            ' stored letter to "C".
            Return ConvertEventType(Me.GetRowValue(Of String)("EventType", ""))
        End Get
        Set(value As BookingEventType)
            ' The value is stored as its letter, not as the enum number.
            SetRowValue(Of String)("EventType", ConvertEventType(value))
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_grp. 45
    ''' </summary>
    <System.ComponentModel.DisplayName("Gruppe-Nummer")>
    <System.ComponentModel.Description("Feld: aere_grp. 45")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, IsUnique:=True,
        FieldName:="aere_grp")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property GroupNr As Integer Implements IBooking.GroupNr
        Get
            ' The row key passed is the property name "GroupNr", not the field name aere_grp from
            ' the metadata. OnPropertyChanged may overwrite this value when "EventType" is
            ' reported.
            Return GetRowValue(Of Integer)("GroupNr", 0)
        End Get
        Set(value As Integer)
            ' A direct write here is kept only until the next reported "EventType" for Anbu, Fibu
            ' or Kore, which sets GroupNr to 1, 2 or 3.
            SetRowValue(Of Integer)("GroupNr", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_text. 6,5% MWSt.
    ''' </summary>
    <System.ComponentModel.DisplayName("Buchungstext")>
    <System.ComponentModel.Description("Feld: aere_text. 6,5% MWSt.")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_text")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property Description As String Implements IBooking.Description
        Get
            ' ToString reads this value and shortens it to 15 characters plus " ..." when it is
            ' longer.
            Return GetRowValue(Of String)("Description", "")
        End Get
        Set(value As String)
            ' The setter does no length check of its own. The limit of 50 exists only as metadata.
            SetRowValue(Of String)("Description", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_auft. 9000 [aauf_num]
    ''' </summary>
    <System.ComponentModel.DisplayName("Planungs-Nummer")>
    <System.ComponentModel.Description("Feld: aere_auft. 9000 [aauf_num]")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, IsUnique:=True,
        FieldName:="aere_auft")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property PlanningNr As Integer Implements IBooking.PlanningNr
        Get
            ' This holds one planning number, while OldPlanNr and NewPlanNr below hold a separate
            ' pair of planning numbers.
            Return GetRowValue(Of Integer)("PlanningNr", 0)
        End Get
        Set(value As Integer)
            ' Any Integer is stored. Nothing here checks that the number exists.
            SetRowValue(Of Integer)("PlanningNr", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_typ. 0=Normal 1=Hist 2=KalkZins 3=Wertver 4=Ausmuster 5=Budget 6=Manuelle Abschreibung
    ''' </summary>
    <System.ComponentModel.DisplayName("Buchungstyp (Ursprung der Buchung)")>
    <System.ComponentModel.Description("Feld: aere_typ. 0=Normal 1=Hist 2=KalkZins 3=Wertver 4=Ausmuster 5=Budget 6=Manuelle Abschreibung")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_typ")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property BookingType As Integer Implements IBooking.BookingType
        Get
            ' The codes listed in the metadata are not checked here, so any Integer comes back as
            ' stored.
            Return GetRowValue(Of Integer)("BookingType", 0)
        End Get
        Set(value As Integer)
            ' BookingType is stored apart from EventType, and changing one never changes the
            ' other.
            SetRowValue(Of Integer)("BookingType", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_bet. 2'000.00
    ''' </summary>
    <System.ComponentModel.DisplayName("Auftrags-Betrag (soviel müsste abgeschrieben werden)")>
    <System.ComponentModel.Description("Feld: aere_bet. 2'000.00")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_bet")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property Amount As Double Implements IBooking.Amount
        Get
            ' This column is shared by Anbu, Fibu and Kore. Writing it directly does not
            ' change EventType, so the amount is then shown under whichever type the row
            ' already has.
            Return GetRowValue(Of Double)("Amount", 0)
        End Get
        Set(value As Double)
            ' A direct write keeps the current EventType. For example, setting 900 on a Kore row
            ' makes Kore read 900, while Anbu and Fibu stay 0.
            SetRowValue(Of Double)("Amount", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_bel. 43
    ''' </summary>
    <System.ComponentModel.DisplayName("Buchungsbeleg-Nummer")>
    <System.ComponentModel.Description("Feld: aere_bel. 43")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_bel")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property DocNum As Integer Implements IBooking.DocNum
        Get
            ' DocNum is stored as a plain Integer with 0 as the fallback passed for a missing
            ' value.
            Return GetRowValue(Of Integer)("DocNum", 0)
        End Get
        Set(value As Integer)
            ' The number is written as given, with no link to any other column in this class.
            SetRowValue(Of Integer)("DocNum", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_jou. "1=verbucht; 0=n. verbucht"
    ''' </summary>
    <System.ComponentModel.DisplayName("Buchung verbucht (nicht journalisiert!)")>
    <System.ComponentModel.Description("Feld: aere_jou. ""1=verbucht; 0=n. verbucht""")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_jou")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property Booked As Integer Implements IBooking.Booked
        Get
            ' Booked and Journalized are separate Integer columns, and neither setter changes the
            ' other.
            Return GetRowValue(Of Integer)("Booked", 0)
        End Get
        Set(value As Integer)
            ' Any Integer is accepted. The 1 and 0 meanings in the metadata are not enforced here.
            SetRowValue(Of Integer)("Booked", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_aus. "1=ausgeführt; 0=n. ausgeführt"
    ''' </summary>
    <System.ComponentModel.DisplayName("Ereignis ausgeführt")>
    <System.ComponentModel.Description("Feld: aere_aus. ""1=ausgeführt; 0=n. ausgeführt""")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_aus")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property EventExecutedNr As Integer Implements IBooking.EventExecutedNr
        Get
            ' The value comes back as an Integer. Callers test for 1 rather than reading it as a
            ' Boolean.
            Return GetRowValue(Of Integer)("EventExecutedNr", 0)
        End Get
        Set(value As Integer)
            ' The value is written unchanged, and no other property reacts to it in this class.
            SetRowValue(Of Integer)("EventExecutedNr", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_fix. "1=journalisiert; 0=n. journalisiert"
    ''' </summary>
    <System.ComponentModel.DisplayName("Buchung journalisiert")>
    <System.ComponentModel.Description("Feld: aere_fix. ""1=journalisiert; 0=n. journalisiert""")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_fix")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property Journalized As Integer Implements IBooking.Journalized
        Get
            ' The fallback passed is 0, the same value the metadata gives for "not journalized".
            Return GetRowValue(Of Integer)("Journalized", 0)
        End Get
        Set(value As Integer)
            ' Nothing in this class stops writing other columns after this is set to 1.
            SetRowValue(Of Integer)("Journalized", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_ver. "1=true; 0=false"
    ''' </summary>
    <System.ComponentModel.DisplayName("Mitteilung per Email versandt")>
    <System.ComponentModel.Description("Feld: aere_ver. ""1=true; 0=false""")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_ver")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property MessageSentByEmail As Integer Implements IBooking.MessageSentByEmail
        Get
            ' This flag is stored as an Integer on every row, not only on rows whose EventType is
            ' Message.
            Return GetRowValue(Of Integer)("MessageSentByEmail", 0)
        End Get
        Set(value As Integer)
            ' The value is written unchanged, whatever the row's EventType is.
            SetRowValue(Of Integer)("MessageSentByEmail", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_zur. "1=zurückgestellt; 0=n. zurückgestellt"
    ''' </summary>
    <System.ComponentModel.DisplayName("Zurückgestellt (Buchung ist fehlerhaft)")>
    <System.ComponentModel.Description("Feld: aere_zur. ""1=zurückgestellt; 0=n. zurückgestellt""")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_zur")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property BookingPostpond As Integer Implements IBooking.BookingPostpond
        Get
            ' The value is read as an Integer with 0 as the fallback. It is stored apart from
            ' ErrorCode.
            Return GetRowValue(Of Integer)("BookingPostpond", 0)
        End Get
        Set(value As Integer)
            ' Setting this does not change ErrorCode or any other column.
            SetRowValue(Of Integer)("BookingPostpond", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_datm. 22.02.1999
    ''' </summary>
    <System.ComponentModel.DisplayName("Mutationsdatum des Ereignisses")>
    <System.ComponentModel.Description("Feld: aere_datm. 22.02.1999")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_datm")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property MutationDate As Date Implements IBooking.MutationDate
        Get
            ' A missing value reads as a fixed fallback date built on each call, not as
            ' Date.MinValue. A test against Nothing for Date therefore gives False for it.
            Return GetRowValue(Of Date)("MutationDate", New Date(1900, 1, 1))
        End Get
        Set(value As Date)
            ' The Date is written as passed, including its time part.
            SetRowValue(Of Date)("MutationDate", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_error. 0
    ''' </summary>
    <System.ComponentModel.DisplayName("Error-Code: 0=kein Error")>
    <System.ComponentModel.Description("Feld: aere_error. 0")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_error")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property ErrorCode As Integer Implements IBooking.ErrorCode
        Get
            ' The fallback passed is 0, which the metadata display name gives as "no error".
            Return GetRowValue(Of Integer)("ErrorCode", 0)
        End Get
        Set(value As Integer)
            ' Any Integer code is stored. Nothing here checks it against a list of codes.
            SetRowValue(Of Integer)("ErrorCode", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_kon1
    ''' </summary>
    <System.ComponentModel.DisplayName("Fibu-Konto1 (Aufwand)")>
    <System.ComponentModel.Description("Feld: aere_kon1")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_kon1")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property Account As String Implements IBooking.Account
        Get
            ' Account and ContraAccount are two separate string columns, each with a maximum
            ' length of 50 in its metadata.
            Return GetRowValue(Of String)("Account", "")
        End Get
        Set(value As String)
            ' The account text is written as given, with no lookup or trimming.
            SetRowValue(Of String)("Account", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_kon2
    ''' </summary>
    <System.ComponentModel.DisplayName("Fibu-Konto2 (Bilanz)")>
    <System.ComponentModel.Description("Feld: aere_kon2")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_kon2")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property ContraAccount As String Implements IBooking.ContraAccount
        Get
            ' The empty-string fallback makes a missing value read the same as an empty account.
            Return GetRowValue(Of String)("ContraAccount", "")
        End Get
        Set(value As String)
            ' The value is written unchanged, and Account is left as it was.
            SetRowValue(Of String)("ContraAccount", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_kar1
    ''' </summary>
    <System.ComponentModel.DisplayName("Kostenart für die Abschreibung")>
    <System.ComponentModel.Description("Feld: aere_kar1")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_kar1")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property CostType As String Implements IBooking.CostType
        Get
            ' The metadata field names of this column and CostForImputedInterest differ only in
            ' their trailing 1 and 2.
            Return GetRowValue(Of String)("CostType", "")
        End Get
        Set(value As String)
            ' The value is written as given, and the paired column with suffix 2 is not touched.
            SetRowValue(Of String)("CostType", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_kst1
    ''' </summary>
    <System.ComponentModel.DisplayName("Kostenstelle für die Abschreibung")>
    <System.ComponentModel.Description("Feld: aere_kst1")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_kst1")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property CostCenter As String Implements IBooking.CostCenter
        Get
            ' This is the suffix-1 column of the pair it forms with CostCenterForImputedInterest.
            Return GetRowValue(Of String)("CostCenter", "")
        End Get
        Set(value As String)
            ' Only this column is written. CostCenterForImputedInterest keeps its own value.
            SetRowValue(Of String)("CostCenter", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_ktr1
    ''' </summary>
    <System.ComponentModel.DisplayName("Kostenträger für die Abschreibung")>
    <System.ComponentModel.Description("Feld: aere_ktr1")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_ktr1")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property ProfitCenter As String Implements IBooking.ProfitCenter
        Get
            ' This is the suffix-1 column of the pair it forms with
            ' ProfitCenterForImputedInterest.
            Return GetRowValue(Of String)("ProfitCenter", "")
        End Get
        Set(value As String)
            ' The string is written unchanged, with a maximum length of 50 given only as metadata.
            SetRowValue(Of String)("ProfitCenter", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_met1
    ''' </summary>
    <System.ComponentModel.DisplayName("Methode für die Abschreibung")>
    <System.ComponentModel.Description("Feld: aere_met1")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_met1")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property Method As String Implements IBooking.Method
        Get
            ' This is the suffix-1 column of the pair it forms with MethodForImputedInterest.
            Return GetRowValue(Of String)("Method", "")
        End Get
        Set(value As String)
            ' The value is written unchanged. Nothing in this class reads it back for a
            ' calculation.
            SetRowValue(Of String)("Method", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_slauf. 23
    ''' </summary>
    <System.ComponentModel.DisplayName("Sammellauf-Nummer (= anl_auf_aauf_slauf)")>
    <System.ComponentModel.Description("Feld: aere_slauf. 23")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_slauf")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property CollectionNr As Integer Implements IBooking.CollectionNr
        Get
            ' CollectionNr reads as 0 when the row has no value, the same fallback the other
            ' Integer columns use.
            Return GetRowValue(Of Integer)("CollectionNr", 0)
        End Get
        Set(value As Integer)
            ' The number is written as given, with no check against any other table.
            SetRowValue(Of Integer)("CollectionNr", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_zinsbuchg. 1 = Zinsbuchung
    ''' </summary>
    <System.ComponentModel.DisplayName("Flag für Kalk.zinsbuchungen")>
    <System.ComponentModel.Description("Feld: aere_zinsbuchg. 1 = Zinsbuchung")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_zinsbuchg")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property FlagsForInterestRate As Integer Implements IBooking.FlagsForInterestRate
        Get
            ' FlagsForInterestRate and FlagsForDelimitationBooking are separate Integer columns,
            ' and neither affects EventType or GroupNr.
            Return GetRowValue(Of Integer)("FlagsForInterestRate", 0)
        End Get
        Set(value As Integer)
            ' Any Integer is accepted, not only 0 and 1.
            SetRowValue(Of Integer)("FlagsForInterestRate", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_abgrbuchung. 1 = Abgrenzungsbuchung
    ''' </summary>
    <System.ComponentModel.DisplayName("Flag für Abrenzungsbuchungen (Bebu)")>
    <System.ComponentModel.Description("Feld: aere_abgrbuchung. 1 = Abgrenzungsbuchung")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_abgrbuchung")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property FlagsForDelimitationBooking As Integer Implements IBooking.FlagsForDelimitationBooking
        Get
            ' The fallback passed is 0 when the row has no value.
            Return GetRowValue(Of Integer)("FlagsForDelimitationBooking", 0)
        End Get
        Set(value As Integer)
            ' The value is written unchanged. No other property of this class reacts to it.
            SetRowValue(Of Integer)("FlagsForDelimitationBooking", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_test
    ''' </summary>
    <System.ComponentModel.DisplayName("Flag für Testlauf 0 = Verbuchung möglich 1 = nichtmöglich")>
    <System.ComponentModel.Description("Feld: aere_test")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_test")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property IsPossibleToPost As Integer Implements IBooking.IsPossibleToPost
        Get
            ' The display name gives 0 as "possible" and 1 as "not possible", which is the
            ' opposite of what the property name suggests. The getter returns the raw number.
            Return GetRowValue(Of Integer)("IsPossibleToPost", 0)
        End Get
        Set(value As Integer)
            ' The setter stores the raw number and does not invert it.
            SetRowValue(Of Integer)("IsPossibleToPost", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_origbebubetr. 1'800.00
    ''' </summary>
    <System.ComponentModel.DisplayName("Urspr. Abschreibungsbetrag in Bebu (ohne Abgr.)")>
    <System.ComponentModel.Description("Feld: aere_origbebubetr. 1'800.00")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_origbebubetr")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property DepreciationChargeForBebu As Double Implements IBooking.DepreciationChargeForBebu
        Get
            ' This is a second Double amount, stored apart from Amount. Writing Kore does not
            ' update it.
            Return GetRowValue(Of Double)("DepreciationChargeForBebu", 0)
        End Get
        Set(value As Double)
            ' Writing here leaves Amount and the Anbu, Fibu and Kore views unchanged.
            SetRowValue(Of Double)("DepreciationChargeForBebu", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_epro. 12_455 [aepro_key]
    ''' </summary>
    <System.ComponentModel.DisplayName("Ereignisprotokoll-Key")>
    <System.ComponentModel.Description("Feld: aere_epro. 12_455 [aepro_key]")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_epro")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property EventLogKey As String Implements IBooking.EventLogKey
        Get
            ' EventLogKey is a string column, allowed up to 50 characters by its metadata, with an
            ' empty-string fallback.
            Return GetRowValue(Of String)("EventLogKey", "")
        End Get
        Set(value As String)
            ' The key text is written as given, without checking that the key exists.
            SetRowValue(Of String)("EventLogKey", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_astrkey. 12_2_55
    ''' </summary>
    <System.ComponentModel.DisplayName("Key der betroffenen Anlage")>
    <System.ComponentModel.Description("Feld: aere_astrkey. 12_2_55")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_astrkey")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property AssetKey As String Implements IBooking.AssetKey
        Get
            ' AssetKey is a plain string with no parsing in this class.
            Return GetRowValue(Of String)("AssetKey", "")
        End Get
        Set(value As String)
            ' The value is written unchanged, and no other column is derived from it.
            SetRowValue(Of String)("AssetKey", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_xman. [xman_key]
    ''' </summary>
    <System.ComponentModel.DisplayName("Schnittstellenkey")>
    <System.ComponentModel.Description("Feld: aere_xman. [xman_key]")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_xman")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property InterfaceKey As Integer Implements IBooking.InterfaceKey
        Get
            ' Unlike most key columns here, this one is an Integer, not a string.
            Return GetRowValue(Of Integer)("InterfaceKey", 0)
        End Get
        Set(value As Integer)
            ' Any Integer is stored, and no other property reacts to the change.
            SetRowValue(Of Integer)("InterfaceKey", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_fibukey. F_12_45_9000_1
    ''' </summary>
    <System.ComponentModel.DisplayName("Key der Fibu-Abschreibung (nur bei Bebu-Records)")>
    <System.ComponentModel.Description("Feld: aere_fibukey. F_12_45_9000_1")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_fibukey")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property FibuKeyForDepreciation As String Implements IBooking.FibuKeyForDepreciation
        Get
            ' This string has the same maximum length as Key, so it can hold a Key value of
            ' another row.
            Return GetRowValue(Of String)("FibuKeyForDepreciation", "")
        End Get
        Set(value As String)
            ' Nothing here checks the row's EventType before writing this key.
            SetRowValue(Of String)("FibuKeyForDepreciation", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_bebukey. F_12_45_9000_2
    ''' </summary>
    <System.ComponentModel.DisplayName("Key der Bebu-Abschreibung (nur bei Fibu-Records)")>
    <System.ComponentModel.Description("Feld: aere_bebukey. F_12_45_9000_2")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_bebukey")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property BebuKeyForDepreciation As String Implements IBooking.BebuKeyForDepreciation
        Get
            Return GetRowValue(Of String)("BebuKeyForDepreciation", "")
        End Get
        Set(value As String)
            SetRowValue(Of String)("BebuKeyForDepreciation", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_aufold
    ''' </summary>
    <System.ComponentModel.DisplayName("Ursp. Planungs-Nummer")>
    <System.ComponentModel.Description("Feld: aere_aufold")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_aufold")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property OldPlanNr As Integer Implements IBooking.OldPlanNr
        Get
            ' OldPlanNr and NewPlanNr are independent columns. Setting one never copies into
            ' PlanningNr.
            Return GetRowValue(Of Integer)("OldPlanNr", 0)
        End Get
        Set(value As Integer)
            ' The value is written unchanged.
            SetRowValue(Of Integer)("OldPlanNr", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_aufneu
    ''' </summary>
    <System.ComponentModel.DisplayName("Neue Planungsnummer")>
    <System.ComponentModel.Description("Feld: aere_aufneu")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_aufneu")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property NewPlanNr As Integer Implements IBooking.NewPlanNr
        Get
            ' The fallback passed is 0 when the row has no value.
            Return GetRowValue(Of Integer)("NewPlanNr", 0)
        End Get
        Set(value As Integer)
            ' Writing here does not update PlanningNr or OldPlanNr.
            SetRowValue(Of Integer)("NewPlanNr", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_enddatori
    ''' </summary>
    <System.ComponentModel.DisplayName("Ursp. Enddatum des geänderten Plans")>
    <System.ComponentModel.Description("Feld: aere_enddatori")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_enddatori")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property EndDateForPlan As Date Implements IBooking.EndDateForPlan
        Get
            ' This uses the same fixed fallback date as MutationDate, PeriodDate and DocumentDate.
            Return GetRowValue(Of Date)("EndDateForPlan", New Date(1900, 1, 1))
        End Get
        Set(value As Date)
            ' The Date is stored as passed, with no check against other dates on the row.
            SetRowValue(Of Date)("EndDateForPlan", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_mut. F_12_45_9000_1
    ''' </summary>
    <System.ComponentModel.DisplayName("Mutter-Key")>
    <System.ComponentModel.Description("Feld: aere_mut. F_12_45_9000_1")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_mut")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property MotherKey As String Implements IBooking.MotherKey
        Get
            ' This string has the same maximum length as Key, so it can hold a Key value of
            ' another row.
            Return GetRowValue(Of String)("MotherKey", "")
        End Get
        Set(value As String)
            ' The value is written unchanged.
            SetRowValue(Of String)("MotherKey", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_kar2
    ''' </summary>
    <System.ComponentModel.DisplayName("Kostenart für den kalkulatorischen Zins")>
    <System.ComponentModel.Description("Feld: aere_kar2")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_kar2")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property CostForImputedInterest As String Implements IBooking.CostForImputedInterest
        Get
            ' This is the suffix-2 column paired with CostType, and each is read and written on
            ' its own.
            Return GetRowValue(Of String)("CostForImputedInterest", "")
        End Get
        Set(value As String)
            ' Writing here leaves CostType unchanged.
            SetRowValue(Of String)("CostForImputedInterest", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_kst2
    ''' </summary>
    <System.ComponentModel.DisplayName("Kostenstelle für den kalkulatorischen Zins")>
    <System.ComponentModel.Description("Feld: aere_kst2")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_kst2")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property CostCenterForImputedInterest As String Implements IBooking.CostCenterForImputedInterest
        Get
            ' This is the suffix-2 column paired with CostCenter.
            Return GetRowValue(Of String)("CostCenterForImputedInterest", "")
        End Get
        Set(value As String)
            ' Writing here leaves CostCenter unchanged.
            SetRowValue(Of String)("CostCenterForImputedInterest", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_ktr2
    ''' </summary>
    <System.ComponentModel.DisplayName("Kostenträger für den kalkulatorischen Zins")>
    <System.ComponentModel.Description("Feld: aere_ktr2")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_ktr2")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property ProfitCenterForImputedInterest As String Implements IBooking.ProfitCenterForImputedInterest
        Get
            ' This is the suffix-2 column paired with ProfitCenter.
            Return GetRowValue(Of String)("ProfitCenterForImputedInterest", "")
        End Get
        Set(value As String)
            ' Writing here leaves ProfitCenter unchanged.
            SetRowValue(Of String)("ProfitCenterForImputedInterest", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_met2
    ''' </summary>
    <System.ComponentModel.DisplayName("Methode für den kalkulatorischen Zins")>
    <System.ComponentModel.Description("Feld: aere_met2")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None, MaxLength:=50,
        FieldName:="aere_met2")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property MethodForImputedInterest As String Implements IBooking.MethodForImputedInterest
        Get
            ' This is the suffix-2 column paired with Method.
            Return GetRowValue(Of String)("MethodForImputedInterest", "")
        End Get
        Set(value As String)
            ' Writing here leaves Method unchanged.
            SetRowValue(Of String)("MethodForImputedInterest", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_er. "1=true; 0=false"
    ''' </summary>
    <System.ComponentModel.DisplayName("Ereignis erfüllt Auftrag")>
    <System.ComponentModel.Description("Feld: aere_er. ""1=true; 0=false""")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_er")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property EventNr As Integer Implements IBooking.EventNr
        Get
            ' Despite its name, this column is described in its metadata as a 1 or 0 flag, and it
            ' is read as a plain Integer.
            Return GetRowValue(Of Integer)("EventNr", 0)
        End Get
        Set(value As Integer)
            ' Any Integer is stored unchanged.
            SetRowValue(Of Integer)("EventNr", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_lnk. 15648
    ''' </summary>
    <System.ComponentModel.DisplayName("Key zu anl_lnk")>
    <System.ComponentModel.Description("Feld: aere_lnk. 15648")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_lnk")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property KeyToAnl As Integer Implements IBooking.KeyToAnl
        Get
            ' This link is stored as an Integer, with 0 as the fallback for a missing value.
            Return GetRowValue(Of Integer)("KeyToAnl", 0)
        End Get
        Set(value As Integer)
            ' The value is written as given, with no check that the linked entry exists.
            SetRowValue(Of Integer)("KeyToAnl", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_dathau. 15.09.1990
    ''' </summary>
    <System.ComponentModel.DisplayName("Periodendatum")>
    <System.ComponentModel.Description("Feld: aere_dathau. 15.09.1990")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_dathau")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property PeriodDate As Date Implements IBooking.PeriodDate
        Get
            ' A missing value reads as the fixed fallback date, which is never equal to
            ' Date.MinValue.
            Return GetRowValue(Of Date)("PeriodDate", New Date(1900, 1, 1))
        End Get
        Set(value As Date)
            ' PeriodDate is stored apart from DocumentDate and MutationDate, and none of them sets
            ' another.
            SetRowValue(Of Date)("PeriodDate", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_zus. "1=true; 0=false"
    ''' </summary>
    <System.ComponentModel.DisplayName("Angehängte Datei")>
    <System.ComponentModel.Description("Feld: aere_zus. ""1=true; 0=false""")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_zus")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property AttachedFile As Integer Implements IBooking.AttachedFile
        Get
            ' AttachedFile holds only a 1 or 0 style Integer, not the file itself.
            Return GetRowValue(Of Integer)("AttachedFile", 0)
        End Get
        Set(value As Integer)
            ' The value is written unchanged. This class attaches or removes no file.
            SetRowValue(Of Integer)("AttachedFile", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_dat. 15.09.1990
    ''' </summary>
    <System.ComponentModel.DisplayName("Ereignisdatum")>
    <System.ComponentModel.Description("Feld: aere_dat. 15.09.1990")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_dat")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property DocumentDate As Date Implements IBooking.DocumentDate
        Get
            ' The same fallback date construction as the other date getters applies here.
            Return GetRowValue(Of Date)("DocumentDate", New Date(1900, 1, 1))
        End Get
        Set(value As Date)
            ' The Date is stored as passed, including its time part.
            SetRowValue(Of Date)("DocumentDate", value)
        End Set
    End Property

    ''' <summary>
    ''' Feld: aere_datxori. 0 oder 1
    ''' </summary>
    <System.ComponentModel.DisplayName("Ursp. Aauf_datx des geänderten Plans")>
    <System.ComponentModel.Description("Feld: aere_datxori. 0 oder 1")>
    <System.ComponentModel.DataAnnotations.Display(AutoGenerateFilter:=True, AutoGenerateField:=True)>
    <EntityMemberMetadata(Usage:=Usage.None,
        FieldName:="aere_datxori")>
    <System.ComponentModel.DataAnnotations.Editable(True)>
    <System.ComponentModel.Browsable(True)>
    Public Property PlanNrForRevisiedDate As Integer Implements IBooking.PlanNrForRevisiedDate
        Get
            ' The metadata describes this column as "0 or 1", but it is read as a plain Integer.
            Return GetRowValue(Of Integer)("PlanNrForRevisiedDate", 0)
        End Get
        Set(value As Integer)
            ' Any Integer is stored, with no range check.
            SetRowValue(Of Integer)("PlanNrForRevisiedDate", value)
        End Set
    End Property

    #End Region

    ''' <summary>
    ''' Because the second Obsolete argument is False, existing callers still compile and get only a
    ''' warning. It also implements IBooking.Application, so COM clients can still reach it.
    ''' </summary>
    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf &
              "Please use the ""Manager"" property from now on!", False)>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.ReadOnly(True)>
    Public ReadOnly Property Application As Application Implements IBooking.Application
        Get
            ' This returns the same object as Manager and remains only under the obsolete
            ' name.
            Return MyBase.Manager
        End Get
    End Property

    ''' <summary>
    ''' This property returns Me, so anything that reads properties by name can reach the record
    ''' object itself.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.ReadOnly(True)>
    Public ReadOnly Property Myself As Booking
        Get
            ' This exposes the record itself as a read-only browsable property.
            Return Me
        End Get
    End Property

    #End Region
End Class

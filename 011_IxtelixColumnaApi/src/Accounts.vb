Imports Ixtelix.Data
''' <summary>
''' Definiert ein Objekt für die Interaktion mit der Columna-API die Konten pro Geschäftsjahr vertritt.
''' Tabelle: anl_kpl
''' </summary>
<Runtime.InteropServices.ComVisible(True)>
<Runtime.InteropServices.ClassInterface(Runtime.InteropServices.ClassInterfaceType.None)>
<Runtime.InteropServices.ComDefaultInterface(GetType(IAccounts))>
<Runtime.InteropServices.Guid("8DB7BF20-18B6-4C65-A1CA-DB42809F28C6")>
<ComponentModel.DisplayName("Konten pro Geschäftsjahr")>
<ComponentModel.Description("Tabelle: anl_kpl")>
<GridEditable(False)>
<EntityClassMetadata(TableName:="anl_kpl", DataTableName:="Accounts", ConflictOption:=System.Data.ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class Accounts

    Inherits Columna.Dal.Table(Of Account, Application)
    Implements IAccounts

    ''' <summary>
    ''' Initialisiert eine neue instanz der <see cref="Accounts"/> Klasse
    ''' </summary>
    ''' <param name="manager">Application object</param>
    ''' <param name="list">IEnumerable(Of <see cref="Account"/>) instance</param>
    Friend Sub New(manager As Application, list As IEnumerable(Of Account))
        MyBase.New(manager, list)
    End Sub

    ''' <summary>
    ''' Gibt ein <see cref="Account"/> für die übergebene <paramref name="id"/> und <paramref name="accountingType"/> wenn vorhanden is.
    ''' Liefert andernfalls nothing.
    ''' </summary>
    ''' <param name="id"></param>
    ''' <param name="accountingType"></param>
    ''' <returns>Eine Instanz der <see cref="Account"/> wenn vorhanden oder andernfalls  Nothing.</returns>
    Public ReadOnly Property ItemById(id As String, accountingType As AccountingType) As Account Implements IAccounts.ItemById
        Get
            ' Both Item overloads implement IAccounts.Item. This one selects by id and accounting
            ' type, the other selects by position.
            Return FindById(id, accountingType)
        End Get
    End Property

    ''' <summary>
    ''' Gibt ein <see cref="Account"/> für den übergebenen Key wenn vorhanden is.
    ''' Liefert andernfalls nothing.
    ''' </summary>
    ''' <param name="key">Zu suchender Key des Accounts</param>
    ''' <returns>Eine Instanz der <see cref="Account"/> wenn vorhanden oder andernfalls  Nothing.</returns>
    Public ReadOnly Property ItemByKey(key As String) As Account Implements IAccounts.ItemByKey
        Get
            Return FindByKey(key)
        End Get
    End Property

    ''' <summary>
    ''' Gibt den Account der mit dem zugewiesenen Key übereinstimmt
    ''' </summary>
    ''' <param name="key">Key für den gesucht wird</param>
    ''' <returns>Eine Instanz der <see cref="Account"/> wenn vorhanden oder andernfalls <c>Nothing</c> </returns>
    Private Function FindByKey(key As String) As Account

        ' A null or empty key returns Nothing without scanning the list.
        If (key Is Nothing) Then
            Return Nothing
        End If

        If (String.IsNullOrEmpty(key)) Then
            Return Nothing
        End If

        For Each acc In Me
            ' The comparison ignores case by upper-casing both sides with the invariant culture.
            ' The first match in enumeration order wins.
            If acc.Key.ToUpperInvariant() = key.ToUpperInvariant() Then Return acc
        Next

        Return Nothing

    End Function


    ''' <summary>
    ''' Gibt den ersten Account zurück bei dem id und accountingType übereinstimmen
    ''' </summary>
    ''' <param name="id">Account ID</param>
    ''' <param name="accountingType">Account type</param>
    ''' <returns>Eine Instanz des <see cref="Account"/> oder <c>Nothing</c></returns>
    Private Function FindById(id As String, accountingType As AccountingType) As Account

        ' A null or empty id returns Nothing before the loop runs.
        If (id Is Nothing) Then
            Return Nothing
        End If

        If (String.IsNullOrEmpty(id)) Then
            Return Nothing
        End If

        For Each acc In Me
            ' Id is compared case-insensitively, but accounting type must match exactly. "And"
            ' evaluates both operands for every item.
            If acc.Id.ToUpperInvariant() = id.ToUpperInvariant() And acc.AccountingType = accountingType Then Return acc
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Gibt den ersten Account zurück bei dem name übereinstimmt
    ''' </summary>
    ''' <param name="name">Account Name</param>
    ''' <returns>Eine Instanz des <see cref="Account"/> oder <c>Nothing</c></returns>
    Public Function FindByName(name As String) As Account

        ' IsNullOrEmpty also covers Nothing, so a missing name returns Nothing.
        If (String.IsNullOrEmpty(name)) Then
            Return Nothing
        End If

        For Each acc In Me
            ' The first account whose name matches, ignoring case, is returned, so duplicate names
            ' after the first are never reached.
            If acc.Name.ToUpperInvariant() = name.ToUpperInvariant() Then Return acc
        Next

        Return Nothing

    End Function


    ''' <summary>
    ''' Ermittelt, ob <paramref name="id"/> als Account mehr als einmal vorhanden ist
    ''' </summary>
    ''' <returns>Gibt <c>True</c> zurück wenn <paramref name="id"/> als Account mehr als einmal
    ''' ansonsten <c>False</c></returns>
    Friend Function Exists(id As String, accountingType As AccountingType) As Boolean

        ' This detects duplicates. It returns True only when two or more accounts share id and
        ' accounting type, so a single match returns False.
        If (String.IsNullOrEmpty(id)) Then
            Return False
        End If
        ' An empty list can hold no duplicates.
        If (Count < 1) Then
            Return False
        End If

        ' Id is compared with OrdinalIgnoreCase here, not with the invariant upper-casing used in
        ' FindById.
        If (Me.Where(Function(itm) String.Equals(itm.Id, id, StringComparison.OrdinalIgnoreCase) And itm.AccountingType = accountingType).Count > 1) Then
            Return True
        End If

        Return False

    End Function


    ''' <summary>
    ''' Filtert alle Accounts nach dem übergebeten Kontotyp und liefert die resultierende Liste
    ''' </summary>
    ''' <param name="type">Account-Typ nach dem gefiltert werden soll</param>
    ''' <returns>DAL-Liste mit allne Accounts die dem Typ entsprechen</returns>
    Public Function FilterByAccountTypes(type As AccountTypes) As Accounts

        ' For a combined value, ToString yields the member names separated by commas, for example
        ' "A, B", giving two parts. Enum.TryParse ignores the space left after each comma.
        Dim parts As String() = type.ToString().Split(","c)
        Dim partIdx As Integer = 0

        Dim filterExpr As String = ""

        Dim value As AccountTypes

        For Each s As String In parts
            ' If a part does not parse, TryParse resets value to the enum's zero value, and that
            ' value is used for the part.
            [Enum].TryParse(s, True, value)

            ' ConvertType maps each enum member to the value stored in the Type column, which is
            ' quoted as text. Example with two parts: "(Type = 'x') OR (Type = 'y')".
            filterExpr &= "(Type = '" & Columna.Api.Converters.ConvertType(value).ToString() & "')"

            ' " OR " goes between parts only, never after the last one.
            If parts.Length - 1 <> partIdx Then
                filterExpr &= " OR "
            End If

            partIdx += 1
        Next

        ' Each call builds a new list from the filter expression and replaces the one cached
        ' before.
        Me._filterList = New Accounts(Me.Manager, filterExpr)

        Return Me._filterList

    End Function

    ''' <summary>
    ''' Container um gefilterte Accounts zwischenzuspeichern
    ''' </summary>
    Private _filterList As Accounts

#Region "Constructors"

    ''' <summary>
    ''' Initialisiert eine neue instanz der <see cref="Accounts"/> Klasse
    ''' </summary>
    ''' <param name="manager">Application object</param>
    Friend Sub New(manager As Application)
        MyBase.New(manager)
    End Sub

    ''' <summary>
    ''' Initialisiert eine neue instanz der <see cref="Accounts" /> Klasse ohne Daten zu laden
    ''' </summary>
    ''' <param name="manager">Application object</param>
    Friend Sub New(manager As Application, noLoadData As Boolean)
        MyBase.New(manager, noLoadData)
    End Sub

    ''' <summary>
    ''' Initialisiert eine neue instanz der <see cref="Accounts"/> Klasse
    ''' </summary>
    ''' <param name="manager">Application object</param>
    ''' <param name="filterExpression">Filter-Expression</param>
    ''' <param name="sort">Komma-separierte Liste der Felder nach welchen sortiert werden soll (Sort-Expression)</param>
    Friend Sub New(manager As Application, filterExpression As String, sort As String)
        ' Passes Nothing as the item source, so the data comes from the filter expression and sort
        ' order.
        MyBase.New(manager, Nothing, filterExpression, sort)
    End Sub

    ''' <summary>
    ''' Initialisiert eine neue instanz der <see cref="Accounts"/> Klasse
    ''' </summary>
    ''' <param name="manager">DALApp object</param>
    ''' <param name="filterExpression">Filter-Expression</param>
    Friend Sub New(manager As Application, filterExpression As String)
        ' Same as the overload above with an empty sort expression.
        MyBase.New(manager, Nothing, filterExpression, "")
    End Sub

    ''' <summary>
    ''' Initialisiert eine neue instanz der <see cref="Accounts"/> Klasse 
    ''' die auf einer bestehende <see cref="Accounts"/> sourceList basiert
    ''' </summary>
    ''' <param name="getList">Function(Of IEnumerable(Of item)) zur Datenermittlung</param>
    ''' <param name="sort">Komma-separierte Liste der Felder nach welchen sortiert werden soll (Sort-Expression)</param>
    ''' <param name="sourceList"><see cref="Accounts"/> Instanz welche die Basis für alle Daten darstellt. wenn diese nicht gefüllt sind, wird versucht diese richtig zu befüllen. darum ist es wichtig</param>
    ''' <remarks>Erzeugt keine eigene Datenliste sondern bezieht vorhandene Elemente länderspezifisch aus der sourceList</remarks>
    Friend Sub New(manager As Application, getList As Func(Of IEnumerable(Of Account)), sort As String, sourceList As Accounts)
        ' Items are taken from sourceList through getList rather than loaded separately.
        MyBase.New(manager, getList, sort, sourceList)
    End Sub

    ''' <summary>
    ''' Initialisiert eine neue instanz der <see cref="Accounts"/> Klasse 
    ''' die auf einer bestehende <see cref="Accounts"/> sourceList basiert
    ''' </summary>
    ''' <param name="getList">Function(Of IEnumerable(Of item)) zur Datenermittlung</param>
    ''' <param name="sourceList"><see cref="Accounts"/> Instanz welche die Basis für alle Daten darstellt. wenn diese nicht gefüllt sind, wird versucht diese richtig zu befüllen. darum ist es wichtig</param>
    ''' <remarks>Erzeugt keine eigene Datenliste sondern bezieht vorhandene Elemente länderspezifisch aus der sourceList</remarks>
    Friend Sub New(manager As Application, getList As Func(Of IEnumerable(Of Account)), sourceList As Accounts)
        MyBase.New(manager, getList, "", sourceList)
    End Sub

#End Region

#Region "IAccounts"

    ''' <summary>
    ''' Liefert einen <see cref="Account"/> zurück welcher sich an der Position <paramref name="index"/> befindet.
    ''' </summary>
    Private ReadOnly Property ItemIType(index As Integer) As Account Implements IAccounts.Item
        Get
            ' The position uses the base list's default indexer.
            Return Me(index)
        End Get
    End Property

    Private ReadOnly Property ICount As Integer Implements IAccounts.Count
        Get
            Return MyBase.Count
        End Get
    End Property

    ''' <summary>
    ''' Liefert die verknüpfte Manager der Liste.
    ''' </summary>
    ''' <value>Eine Instanz der <see cref="Application"/></value>
    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine & "Please use the ""Manager"" property from now on!")>
    <ComponentModel.Browsable(False)>
    <ComponentModel.[ReadOnly](True)>
    Public Shadows ReadOnly Property [Application] As Application Implements IAccounts.Application
        Get
            ' Kept for callers of IAccounts.Application. It returns the same object as Manager.
            Return Me.Manager
        End Get
    End Property


    Private Sub AddIType(acc As Account) Implements IAccounts.Add
        Add(acc)
    End Sub

    Private Sub RemoveIType(acc As Account) Implements IAccounts.Remove
        Remove(acc)
    End Sub

    Public Overloads Function ItemByPk(id As String) As Account Implements IAccounts.ItemByPk
        ' This uses VB string equality, so Nothing and "" count as equal. Case handling follows
        ' the project's Option Compare setting, unlike FindById.
        Return Me.FirstOrDefault(Function(itm) itm.Id = id)
    End Function

    Public Overloads Function ItemByUk(id As String, accountingType As AccountingType, type As AccountTypes) As Account Implements IAccounts.ItemByUk
        ' All three fields must match. The filter uses VB string equality like ItemByPk.
        Return Me.FirstOrDefault(Function(itm) itm.Id = id And itm.AccountingType = accountingType And itm.Type = type)
    End Function


    Private Sub RequeryIType() Implements IAccounts.Requery
        Requery()
    End Sub

    Private Function SaveIType() As Boolean Implements IAccounts.Save
        ' The interface exposes only Save(False).
        Return Save(False)
    End Function

    Private Function GetEnumeratorIType() As IEnumerator Implements IAccounts.GetEnumerator
        Return MyBase.GetEnumerator()
    End Function


#End Region

End Class

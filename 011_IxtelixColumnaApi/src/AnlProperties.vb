Imports System.ComponentModel
Imports Ixtelix.Data
''' <summary>
''' Definiert ein Objekt für die Interaktion mit der Columna-API die die Eigenschaften-Liste vertritt.
''' Tabelle: def_eist
''' </summary>
<DisplayName("Einstellungen")>
<ComponentModel.Description("Tabelle: def_eist")>
<GridEditable(False)>
<EntityClassMetadata(TableName:="def_eist", DataTableName:="Settings", ConflictOption:=System.Data.ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class AnlProperties

    Inherits Columna.Dal.Table(Of [Property], Application)


    ''' <summary>
    ''' Gibt ein <see cref="Property"/> für die übergebene <paramref name="id"/> 
    ''' sowie  <paramref name="cliNr"/>,  falls diese zugewiesen wurden
    ''' Liefert andernfalls nothing.
    ''' </summary>
    ''' <param name="id">nach der gesucht wird</param>
    ''' <returns></returns>
    Default Public ReadOnly Property ItemById(id As String, cliNr As Integer, byNr As Integer) As [Property]
        Get
            ' As the default property, this can be written as props(id, cliNr, byNr).
            Return FindById(id, cliNr, byNr)
        End Get
    End Property

    Public Function FindById(id As String, cliNr As Integer, byNr As Integer) As [Property]

        ' An id that is empty or only whitespace returns Nothing.
        If (String.IsNullOrWhiteSpace(id)) Then
            Return Nothing
        End If

        ' Id matching uses the current thread culture while ignoring case. cliNr and byNr must
        ' match exactly, and 0 is the value the shorter overloads use.
        Return Me.FirstOrDefault(Function(itm) String.Equals(itm.Id, id, StringComparison.CurrentCultureIgnoreCase) _
                                       AndAlso itm.CliNr = cliNr AndAlso itm.BYNr = byNr)

    End Function

    ''' <summary>
    ''' Ermittelt, ob ein <see cref="Property"/> mit der übergebenen Id vorhanden ist
    ''' </summary>
    ''' <param name="id">Id nach der gesucht wird</param>
    ''' <returns><c>True</c> wenn ein <see cref="Property"/> mit der Id vorhanden ist, ansonsten <c>False</c></returns>
    Public Function Exists(id As String) As Boolean

        ' Whitespace-only ids return False before the loop.
        If (String.IsNullOrWhiteSpace(id)) Then
            Return False
        End If

        ' This ignores client and business year. An entry with the id under any cliNr or byNr
        ' counts as present.
        For Each itm As [Property] In Me

            ' This uses OrdinalIgnoreCase, unlike the culture-based match in FindById.
            If (itm.Id.Equals(id, StringComparison.OrdinalIgnoreCase) = True) Then
                Return True
            End If

        Next

        Return False

    End Function

    ''' <summary>
    ''' Liefert den Wert eines <see cref="Property">Property</see> gemäss <paramref name="id">ID</paramref> und optional auch der <paramref name="cliNr">Mandantennummer</paramref>.
    ''' Es kann ein Standartwert angegeben werden, der zurückgegeben wird, falls kein <see cref="Property">Property</see> gefunden wird.
    ''' </summary>
    ''' <param name="id">ID des gesuchten Settings.</param>
    ''' <param name="cliNr">Mandantennummer, unter welcher das gesuchte Setting abgespeichert wurde.</param>
    ''' <param name="defValue">Standartwert, der zurückgegeben wird, falls kein Setting mit dem angegebenen Namen gefunden wird.</param>
    ''' <returns>Wert des <see cref="Property">Property</see> gemäss den Übergabeparametern. Ist kein <see cref="Property">Property</see> gefunden worden, wird <paramref name="defValue">Standartwert</paramref> zurückgegeben.</returns>
    Public Function GetValue(id As String, cliNr As Integer, byNr As Integer, Optional defValue As String = Nothing) As String

        ' With defValue omitted, a missing entry returns Nothing, which callers use to detect
        ' absence.
        Dim pt As [Property] = ItemById(id, cliNr, byNr)
        If pt IsNot Nothing Then
            Return pt.Value
        Else
            Return defValue
        End If

    End Function

    ''' <summary>
    ''' Hinzufügen eines neuen <see cref="Property">Property</see> oder Ändern eines bereits vorhandenen, gemäss <paramref name="id">ID</paramref> und optional <paramref name="cliNr">Mandantennummer</paramref>.
    ''' </summary>
    ''' <param name="id">ID des <see cref="Property">Property</see>. Wird ein <see cref="Property">Property</see> mit gleicher ID und Mandantennummer gefunden, wird dessen Wert geändert, andernfalls wird es neu erstellt.</param>
    ''' <param name="cliNr">MandantenNr, unter welcher ein bestehendes <see cref="Property">Property</see> gefunden oder ein neues erstellt wird.</param>
    ''' <param name="value">Wert des <see cref="Property">Property</see>.</param>
    Public Sub AddOrUpdateValue(id As String, cliNr As Integer, byNr As Integer, value As String)

        ' An existing entry for the same id, client and year is updated in place, so no second
        ' entry is created.
        Dim pt As [Property] = ItemById(id, cliNr, byNr)
        If pt IsNot Nothing Then
            pt.Value = value
        Else
            ' All fields are set and CreateKey is called before Add, so the item enters the
            ' list with its key already created. This method does not call Save.
            pt = New [Property]()
            pt.Id = id
            pt.CliNr = cliNr
            pt.BYNr = byNr
            pt.Value = value
            pt.CreateKey()
            Add(pt)
        End If

    End Sub

    Public Function GetPropertyValue(Of T)(propertyName As String, defaultValue As T) As T
        ' Reads the entry stored under client 0 and business year 0.
        Return GetPropertyValue(propertyName, defaultValue, 0, 0)
    End Function

    ''' <summary>
    ''' Lese einen Wert der Einstellungen aus der Anlags abhängigen Einstellungsliste
    ''' </summary>
    ''' <typeparam name="T">Typ des zu lesenden Wertes</typeparam>
    ''' <param name="propertyName">IDs name der zu lesenden Eigenschaft</param>
    ''' <param name="defaultValue">Standartwert, der zurückgegeben wird, falls keine Eigenschaft mit dem angegebenen Namen gefunden wird.</param>
    ''' <returns>Wert der Eigenschaft gemäss der Übergabeparameter. Ist keine Eigenschaft mit dem angegebenen Namen gefunden worden, wird <paramref name="defaultValue">Standartwert</paramref> zurückgegeben.</returns>
    Public Function GetPropertyValue(Of T)(propertyName As String, defaultValue As T, clientNumber As Integer) As T
        Return GetPropertyValue(propertyName, defaultValue, clientNumber, 0)
    End Function

    ''' <summary>
    ''' Lese einen Wert der Einstellungen aus der Anlags abhängigen Einstellungsliste
    ''' </summary>
    ''' <typeparam name="T">Typ des zu lesenden Wertes</typeparam>
    ''' <param name="propertyName">IDs name der zu lesenden Eigenschaft</param>
    ''' <param name="defaultValue">Standartwert, der zurückgegeben wird, falls keine Eigenschaft mit dem angegebenen Namen gefunden wird.</param>
    ''' <returns>Wert der Eigenschaft gemäss der Übergabeparameter. Ist keine Eigenschaft mit dem angegebenen Namen gefunden worden, wird <paramref name="defaultValue">Standartwert</paramref> zurückgegeben.</returns>
    Public Function GetPropertyValue(Of T)(propertyName As String, defaultValue As T, clientNumber As Integer, businessYearNr As Integer) As T

        ' An empty name throws instead of returning the default. A whitespace-only name passes
        ' this check but finds nothing, so defaultValue is returned.
        If propertyName Is Nothing OrElse String.IsNullOrEmpty(propertyName) Then Throw New ArgumentException("Der Feldname darf nicht leer sein!", "propertyName")

        Try
            ' GetValue returns the stored text, or Nothing when no entry exists.
            Dim prop As Object = GetValue(propertyName, clientNumber, businessYearNr)
            If prop Is Nothing Then Return defaultValue
            ' The stored text is converted to T. Any failure in lookup or conversion returns
            ' defaultValue, so a stored "abc" read as Integer looks the same as a missing
            ' entry.
            If GetType(T).IsEnum Then Return CType([Enum].Parse(GetType(T), CStr(prop)), T)
            Return CType(prop, T)
        Catch ex As Exception
            Return defaultValue
        End Try

    End Function

    ''' <summary>
    ''' Schreiben einer Eigenschaft (Einstellung) in der Anlags abhängigen Einstellungsliste
    ''' </summary>
    ''' <typeparam name="T">Typ des zu schreibenden Wertes</typeparam>
    ''' <param name="propertyName">ID Name der zu schreibenden Eigenschaft</param>
    ''' <param name="value">zu schreibender Wert der angegebenen Eigenschaft</param>
    Public Sub SetPropertyValue(Of T)(propertyName As String, value As T)
        ' Writes under client 0 and business year 0, the same keys the short GetPropertyValue
        ' reads.
        SetPropertyValue(propertyName, value, 0, 0)
    End Sub

    ''' <summary>
    ''' Schreiben einer Eigenschaft (Einstellung) in der Anlags abhängigen Einstellungsliste
    ''' </summary>
    ''' <typeparam name="T">Typ des zu schreibenden Wertes</typeparam>
    ''' <param name="propertyName">ID Name der zu schreibenden Eigenschaft</param>
    ''' <param name="value">zu schreibender Wert der angegebenen Eigenschaft</param>
    Public Sub SetPropertyValue(Of T)(propertyName As String, value As T, clientNumber As Integer)
        ' Writes under business year 0 for the given client.
        SetPropertyValue(propertyName, value, clientNumber, 0)
    End Sub

    ''' <summary>
    ''' Schreiben einer Eigenschaft (Einstellung) in der Anlags abhängigen Einstellungsliste
    ''' </summary>
    ''' <typeparam name="T">Typ des zu schreibenden Wertes</typeparam>
    ''' <param name="propertyName">ID Name der zu schreibenden Eigenschaft</param>
    ''' <param name="value">zu schreibender Wert der angegebenen Eigenschaft</param>
    Public Sub SetPropertyValue(Of T)(propertyName As String, value As T, clientNumber As Integer, businessYearNr As Integer)

        If propertyName Is Nothing OrElse String.IsNullOrEmpty(propertyName) Then Throw New ArgumentException("Der Name darf nicht leer sein!", "propertyName")
        ' For a value type T, this check never fails, so only reference values can be
        ' rejected.
        If value Is Nothing Then Throw New ArgumentException("Der Wert darf nicht leer sein!", "value")

        ' Only ToString() is stored. For example, 12 becomes "12" and True becomes "True", and
        ' numbers and dates follow the current culture. Reading back relies on converting that
        ' text to T.
        AddOrUpdateValue(propertyName, clientNumber, businessYearNr, value.ToString())
    End Sub

#Region "Constructors"

    ''' <summary>
    ''' Initialisiert eine neue instanz der <see cref="AnlProperties"/> Klasse
    ''' </summary>
    ''' <param name="manager">Application object</param>
    Friend Sub New(manager As Application)
        ' Loads the data through the base class.
        MyBase.New(manager)
    End Sub

    ''' <summary>
    ''' Initialisiert eine neue instanz der <see cref="AnlProperties" /> Klasse ohne Daten zu laden
    ''' </summary>
    ''' <param name="manager">Application object</param>
    Friend Sub New(manager As Application, noLoadData As Boolean)
        ' Creates the list without loading data.
        MyBase.New(manager, noLoadData)
    End Sub

    ''' <summary>
    ''' Initialisiert eine neue instanz der <see cref="AnlProperties"/> Klasse
    ''' </summary>
    ''' <param name="manager">Application object</param>
    ''' <param name="filterExpression">Filter-Expression</param>
    ''' <param name="sort">Komma-separierte Liste der Felder nach welchen sortiert werden soll (Sort-Expression)</param>
    Friend Sub New(manager As Application, filterExpression As String, sort As String)
        ' Passes Nothing as the item source, so the data comes from the filter expression and
        ' sort order.
        MyBase.New(manager, Nothing, filterExpression, sort)
    End Sub

    ''' <summary>
    ''' Initialisiert eine neue instanz der <see cref="AnlProperties"/> Klasse
    ''' </summary>
    ''' <param name="manager">DALApp object</param>
    ''' <param name="filterExpression">Filter-Expression</param>
    Friend Sub New(manager As Application, filterExpression As String)
        MyBase.New(manager, Nothing, filterExpression, "")
    End Sub

    ''' <summary>
    ''' Initialisiert eine neue instanz der <see cref="AnlProperties"/> Klasse 
    ''' die auf einer bestehende <see cref="AnlProperties"/> sourceList basiert
    ''' </summary>
    ''' <param name="getList">Function(Of IEnumerable(Of item)) zur Datenermittlung</param>
    ''' <param name="sort">Komma-separierte Liste der Felder nach welchen sortiert werden soll (Sort-Expression)</param>
    ''' <param name="sourceList"><see cref="AnlProperties"/> Instanz welche die Basis für alle Daten darstellt. wenn diese nicht gefüllt sind, wird versucht diese richtig zu befüllen. darum ist es wichtig</param>
    ''' <remarks>Erzeugt keine eigene Datenliste sondern bezieht vorhandene Elemente länderspezifisch aus der sourceList</remarks>
    Friend Sub New(manager As Application, getList As Func(Of IEnumerable(Of [Property])), sort As String, sourceList As AnlProperties)
        ' Items are taken from sourceList through getList rather than loaded separately.
        MyBase.New(manager, getList, sort, sourceList)
    End Sub

    ''' <summary>
    ''' Initialisiert eine neue instanz der <see cref="AnlProperties"/> Klasse 
    ''' die auf einer bestehende <see cref="AnlProperties"/> sourceList basiert
    ''' </summary>
    ''' <param name="getList">Function(Of IEnumerable(Of item)) zur Datenermittlung</param>
    ''' <param name="sourceList"><see cref="AnlProperties"/> Instanz welche die Basis für alle Daten darstellt. wenn diese nicht gefüllt sind, wird versucht diese richtig zu befüllen. darum ist es wichtig</param>
    ''' <remarks>Erzeugt keine eigene Datenliste sondern bezieht vorhandene Elemente länderspezifisch aus der sourceList</remarks>
    Friend Sub New(manager As Application, getList As Func(Of IEnumerable(Of [Property])), sourceList As AnlProperties)
        MyBase.New(manager, getList, "", sourceList)
    End Sub

#End Region

#Region "IParameters"
    ''' <summary>
    ''' Liefert die verknüpfte Manager der Liste.
    ''' </summary>
    ''' <value>Eine Instanz der <see cref="Application"/></value>
    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine & "Please use the ""Manager"" property from now on!")>
    <ComponentModel.Browsable(False)>
    <ComponentModel.[ReadOnly](True)>
    Public Shadows ReadOnly Property [Application] As Application
        Get
            ' Returns the same object as Manager.
            Return Me.Manager
        End Get
    End Property

    ''' <summary>
    ''' Liefert alle ParameterEntity mit den gemäss den Parameter.
    ''' </summary>
    ''' <param name="sKey">sKey (Identitätsschlüssel)</param>
    ''' <returns>Suchresultat</returns>
    Public Overloads Function ItemByPk(sKey As String) As [Property]
        ' Object.Equals matches exactly and case-sensitively, and a Nothing sKey matches an
        ' entry whose SKey is Nothing.
        Return Me.FirstOrDefault(Function(itm) Object.Equals(itm.SKey, sKey))
    End Function

    Public Overloads Function ItemByUk(sKey As String) As [Property]
        ' Selects by SKey with the same exact match as ItemByPk.
        Return Me.FirstOrDefault(Function(itm) Object.Equals(itm.SKey, sKey))
    End Function

#End Region

End Class

Imports System.Reflection
Imports System.Windows.Forms
Imports Ixtelix.Columna.Api
Imports Xunit
Imports Application = Ixtelix.Columna.Api.Application

' The Api shares one data set per process, so the tests run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the Api the way the host does, on a Demo database of its own, and the helpers the tests
''' share to fill it and to work its forms.
''' </summary>
Friend Module TestEnv

    Function NewTempDir() As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "columna-tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Return dir
    End Function

    Function NewProfileDir() As String
        Dim dir = NewTempDir()
        Environment.SetEnvironmentVariable("COLUMNA_PROFILES", IO.Path.Combine(dir, "profiles.xml"))
        Return dir
    End Function

    Function StartApi(Optional clientNr As Integer = 1, Optional yearNr As Integer = 1) As Application
        NewProfileDir()
        Dim app = CType(CreateObject("Columna.Api"), Application)
        app.ReadLicense()
        app.ProfileName = "Demo"
        app.CurrentUser = "tester"
        app.BranchNumber = 1
        app.ClientNumber = clientNr
        app.BusinessYearNr = yearNr
        Return app
    End Function

    ''' <summary>Starts the Api with client 1 (Acme).</summary>
    Function StartApiWithClient() As Application
        Dim app = StartApi()
        app.AddNewClient().ClientName = "Acme"
        app.SaveClients()
        Return app
    End Function

    ''' <summary>Starts the Api with client 1 and its business year 1, by default the year 2024.</summary>
    Function StartApiWithYear(Optional beginning As Date = #1/1/2024#, Optional ending As Date = #12/31/2024#) As Application
        Dim app = StartApiWithClient()
        Dim y = app.AddNewBusinessYear()
        y.YearBeginning = beginning
        y.YearEnding = ending
        app.SaveBusinessYears()
        Return app
    End Function

    ''' <summary>Adds and saves a group, location or org unit under the parent.</summary>
    Function NewNode(Of T As {Ixtelix.Data.DataRowObject, New})(list As Ixtelix.Data.DataTableObject(Of T), name As String, parentKey As String) As T
        Dim n As Object = list.AddNew()
        n.Name = name
        CallByName(n, {"ParentGroupKey", "ParentPlaceKey", "ParentOrgUnitKey"}(n.Type - 1), CallType.Let, parentKey)
        Assert.True(list.Save())
        Return n
    End Function

    ''' <summary>A top group of the selected client.</summary>
    Function NewGroup(app As Application, name As String) As Group
        Return NewNode(app.Groups, name, app.SelectedClient.Key)
    End Function

    ''' <summary>Adds and saves an asset of the group; <paramref name="fill"/> sets its other values first.</summary>
    Function NewAsset(app As Application, name As String, groupKey As String, Optional fill As Action(Of Asset) = Nothing) As Asset
        Dim a = app.Assets.AddNew()
        a.Name = name
        a.GroupKey = groupKey
        fill?.Invoke(a)
        Assert.True(app.Assets.Save())
        Return a
    End Function

    ''' <summary>
    ''' Client 1 with its year 2024; groups Maschinen (sub group Drehbänke) and Fahrzeuge, locations
    ''' Halle A (sub location Raum 1) and Halle B, org units Produktion and Verwaltung, and five
    ''' assets: Drehbank X, Fräse Y, the retired Lieferwagen (icon 25), O'Brien's Stapler with a
    ''' notification plan only (icon 7) and Anhänger. Each costs 1000 per icon number.
    ''' </summary>
    Function SeedTree() As Application
        Dim app = StartApiWithYear()
        Dim root = app.SelectedClient.Key
        Dim g1 = NewNode(app.Groups, "Maschinen", root), g2 = NewNode(app.Groups, "Fahrzeuge", root)
        Dim l1 = NewNode(app.Locations, "Halle A", root), l2 = NewNode(app.Locations, "Halle B", root)
        Dim o1 = NewNode(app.OrganizationalUnits, "Produktion", root), o2 = NewNode(app.OrganizationalUnits, "Verwaltung", root)
        Dim sg = NewNode(app.Groups, "Drehbänke", g1.Key), sl = NewNode(app.Locations, "Raum 1", l1.Key)
        For Each v In {("Drehbank X", g1.Key, sg.Key, l1.Key, sl.Key, o1.Key, "INV-003", #3/15/2020#, 3),
                       ("Fräse Y", g1.Key, "", l1.Key, "", o1.Key, "INV-001", #7/1/2021#, 3),
                       ("Lieferwagen", g2.Key, "", l2.Key, "", o2.Key, "INV-002", #5/20/2019#, 25),
                       ("O'Brien's Stapler", g2.Key, "", l2.Key, "", o2.Key, "INV-004", #3/1/2022#, 7),
                       ("Anhänger", g2.Key, "", l2.Key, "", o2.Key, "INV-005", #1/10/2023#, 3)}
            NewAsset(app, v.Item1, v.Item2, Sub(a)
                                                a.SubGroupKey = v.Item3
                                                a.PlaceKey = v.Item4
                                                a.SubPlaceKey = v.Item5
                                                a.OrgUnitKey = v.Item6
                                                a.InventoryNumber = v.Item7
                                                a.PurchaseDate = v.Item8
                                                a.PurchasePrice = 1000 * v.Item9
                                                a.IconIndex = v.Item9
                                            End Sub)
        Next
        Return app
    End Function

    ''' <summary>Runs a statement on the Api's connection, its values as parameters.</summary>
    Sub RunSql(sql As String, ParamArray values() As Object)
        Dim conn = CType(Ixtelix.Columna.Dal.AnlDataSet.GetInstance.Connection, Data.Common.DbConnection)
        If conn.State <> ConnectionState.Open Then conn.Open()
        Using cmd = conn.CreateCommand()
            cmd.CommandText = sql
            For Each v In values
                Dim p = cmd.CreateParameter()
                p.Value = v
                cmd.Parameters.Add(p)
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' The timer that answers numbered messages while NoteMessages runs, Nothing otherwise.
    Private answerer As Timer

    ''' <summary>The button that NoteMessages answers numbered messages with: Yes, No or Cancel.</summary>
    Friend MessageReply As DialogResult

    ''' <summary>
    ''' Until StopNotingMessages, answers every numbered message (GetLabelsMessages.GetMsg shows it in
    ''' a box titled "Meldung N" with Yes, No and Cancel) with MessageReply, Yes unless the test sets
    ''' it, and returns the list their numbers are noted in. A timer does it, which ticks in the
    ''' box's own message loop.
    ''' </summary>
    Function NoteMessages() As List(Of Integer)
        Dim asked As New List(Of Integer)
        MessageReply = DialogResult.Yes
        answerer = New Timer With {.Interval = 20}
        AddHandler answerer.Tick,
            Sub()
                Dim box = Windows.Forms.Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso IsNumbered(f))
                If box Is Nothing OrElse box.DialogResult <> DialogResult.None Then Return
                asked.Add(CInt(box.Text.Substring("Meldung ".Length)))
                box.Controls.OfType(Of Button)().ElementAt(Array.IndexOf({DialogResult.Yes, DialogResult.No, DialogResult.Cancel}, MessageReply)).PerformClick()
            End Sub
        answerer.Start()
        Return asked
    End Function

    Sub StopNotingMessages()
        answerer.Dispose()
        answerer = Nothing
    End Sub

    Private Function IsNumbered(box As Form) As Boolean
        Return box.Text.StartsWith("Meldung ")
    End Function

    ''' <summary>
    ''' Runs <paramref name="open"/>, which shows a modal form. A timer ticking in its message loop
    ''' hands the newest visible form (a status window aside) to the next step; a message box is
    ''' noted and closed (a numbered one is left to NoteMessages while it runs), and a form left when
    ''' the steps run out is closed, so nothing stays open.
    ''' Returns the texts of the message boxes met.
    ''' </summary>
    Function Answer(open As Action, ParamArray steps() As Action(Of Form)) As List(Of String)
        Dim todo As New Queue(Of Action(Of Form))(steps)
        Dim messages As New List(Of String)
        Dim failure As Exception = Nothing
        Dim stepping = False
        Using timer As New Timer With {.Interval = 20}
            AddHandler timer.Tick,
                Sub()
                    Dim top = Windows.Forms.Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
                    If top Is Nothing OrElse TypeOf top Is Ixtelix.Utilities.StatusInfo OrElse stepping Then Return
                    If answerer IsNot Nothing AndAlso IsNumbered(top) Then Return
                    Dim text = top.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    If text IsNot Nothing Then
                        messages.Add(CStr(text.GetValue(top)))
                        top.Close()
                    ElseIf todo.Count = 0 Then
                        top.Close()
                    Else
                        ' A step may open a nested form, and the timer does not tick while its
                        ' handler runs, so the step runs from the form's message queue instead.
                        stepping = True
                        Dim [step] = todo.Dequeue()
                        top.BeginInvoke(New MethodInvoker(
                            Sub()
                                stepping = False
                                Try
                                    [step](top)
                                Catch ex As Exception
                                    If failure Is Nothing Then failure = ex
                                    top.Close()
                                End Try
                            End Sub))
                    End If
                End Sub
            timer.Start()
            open()
        End Using
        If failure IsNot Nothing Then Throw New Xunit.Sdk.XunitException("form step failed: " & failure.ToString())
        Assert.Empty(todo)
        Return messages
    End Function

    Function Find(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True).Single(), T)
    End Function

    Function Click(button As String) As Action(Of Form)
        Return Sub(f) Find(Of Button)(f, button).PerformClick()
    End Function

End Module

''' <summary>
''' Base of the UI tests: the Api with client 1 and its year 2024, numbered messages answered Yes and
''' noted in _asked; Dispose stops the answering and disposes the Api.
''' </summary>
Public MustInherit Class UiTestBase
    Implements IDisposable

    Protected ReadOnly _app As Application = StartApiWithYear()
    Protected ReadOnly _asked As List(Of Integer) = NoteMessages()

    Public Sub Dispose() Implements IDisposable.Dispose
        StopNotingMessages()
        _app.Dispose()
    End Sub

End Class

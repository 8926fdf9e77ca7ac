''' <summary>
''' Example host. It starts the Api the way the product's main program does (CreateObject,
''' licence, profile, user, branch/client/year), runs one command from its command line and
''' signs off. Options before the command: --profile=NAME (default Demo), --client=N and
''' --year=N (default 1), --user=NAME.
''' </summary>
Module Program

    Function Main(args As String()) As Integer
        Dim opts = args.TakeWhile(Function(a) a.StartsWith("--")).ToList()
        Dim cmd = args.Skip(opts.Count).ToArray()
        If cmd.Length = 0 Then
            Console.WriteLine("usage: ColumnaHost [--profile=NAME] [--client=N] [--year=N] [--user=NAME] <command> [args]")
            Console.WriteLine("commands: licence | language <D|F|I|E> | periods <start> <end> | period <1-4> <date> | zip <zip> <root> <files...> | unzip <zip> <dir> | signin | signoff")
            Return 2
        End If

        Dim app = CreateObject("Columna.Api")
        Try
            Console.WriteLine("ReadLicense: " & app.ReadLicense())
            app.ProfileName = Opt(opts, "profile", "Demo")
            app.CurrentUser = Opt(opts, "user", Environment.UserName)
            app.BranchNumber = 1
            app.ClientNumber = CInt(Opt(opts, "client", "1"))
            app.BusinessYearNr = CInt(Opt(opts, "year", "1"))
            Run(app, cmd)
            Return 0
        Catch ex As Exception
            Console.WriteLine("error: " & ex.Message)
            Return 1
        Finally
            app.RegisterSignOff(app.CurrentUser)
            app.Dispose()
        End Try
    End Function

    Private Function Opt(opts As List(Of String), name As String, dflt As String) As String
        Dim o = opts.FirstOrDefault(Function(a) a.StartsWith("--" & name & "="))
        Return If(o Is Nothing, dflt, o.Substring(name.Length + 3))
    End Function

    Private Sub Run(app As Object, cmd As String())
        Select Case cmd(0)
            Case "licence"
                Console.WriteLine("IsViewOnly: " & app.IsViewOnly)
                Console.WriteLine("LicensedCustomerName: " & app.LicensedCustomerName)
                Console.WriteLine("ActivatedModuleCode: " & app.GetActivatedModuleCode())
                Console.WriteLine("ValidModuleQuantity(1): " & app.GetValidModuleQuantity(1))
            Case "language"
                app.SetDisplayLanguage(cmd(1))
                Console.WriteLine("Culture: " & Threading.Thread.CurrentThread.CurrentCulture.Name)
            Case "periods"
                Dim s = Date.Parse(cmd(1)), e = Date.Parse(cmd(2))
                Console.WriteLine($"Months: {app.GetCountOfMonths(s, e)}, Quarters: {app.GetCountOfQuarters(s, e)}, Semesters: {app.GetCountOfSemesters(s, e)}")
            Case "period"
                Dim p = CInt(cmd(1))
                Dim d As Date = app.GetPeriodDate(p, Date.Parse(cmd(2)))
                Console.WriteLine($"PeriodDate: {d:yyyy-MM-dd}, NextPeriodDate: {CDate(app.GetNextPeriodDate(p, d)):yyyy-MM-dd}")
            Case "zip"
                app.CreateZip(cmd.Skip(3).ToArray(), cmd(1), cmd(2))
                Console.WriteLine("Zipped " & (cmd.Length - 3) & " file(s) into " & cmd(1))
            Case "unzip"
                Console.WriteLine("Extracted: " & app.ExtractZip(cmd(1), cmd(2)))
            Case "signin"
                app.RegisterSignIn(app.CurrentUser)
                Console.WriteLine(If(app.LicCheckManager Is Nothing, "Sign-in not recorded: no licence check manager (demo state)", "Sign-in recorded: " & app.CurrentUser))
            Case "signoff"
                Console.WriteLine("Signing off: " & app.CurrentUser)
            Case Else
                Throw New ArgumentException("unknown command " & cmd(0))
        End Select
    End Sub

End Module

Imports System.Globalization
Imports System.Threading
Imports Ixtelix.Columna.Api
Imports Xunit

''' <summary>
''' Each test starts its own Application, either through CreateObject or the StartApi helpers, and
''' disposes it at the end, so no state is meant to pass from one test to the next.
''' </summary>
Public Class ApiStartTests

    <Fact>
    Public Sub StartsOnTheDemoProfileWhenNoLicenceIsFound()
        Dim dir = NewProfileDir()
        ' The Api is created by its progid and cast to Application.
        Dim app = CType(CreateObject("Columna.Api"), Application)
        ' With no licence found, ReadLicense is expected to return 4; only after that is the Demo
        ' profile chosen by name.
        Assert.Equal(4, app.ReadLicense())
        app.ProfileName = "Demo"
        Assert.Contains("SQLite3", app.ConnectionInfo.ConnectionString)
        Assert.True(IO.File.Exists(IO.Path.Combine(dir, "profiles.xml")))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub TheLicenceCheckStaysInTheDemoState()
        Dim app = StartApi()
        ' Each value is checked in its empty or zero form.
        Assert.False(app.IsViewOnly)
        Assert.Equal("", app.LicensedCustomerName)
        Assert.Null(app.LicCheckManager)
        Assert.Equal("", app.GetActivatedModuleCode())
        Assert.Equal(0, app.GetValidModuleQuantity(1000))
        Assert.Empty(app.ActivableModules)
        Assert.Equal(LicenseMode.Unknown, app.LicenseMode)
        ' Without a check manager no sign-in or sign-off entry is written, and nothing throws.
        app.RegisterSignIn("tester")
        app.RegisterSignOff("tester")
        app.Dispose()
    End Sub

    <Fact>
    Public Sub SignOffAfterAProfileChangeNeedsAKnownProfile()
        Dim app = StartApi()
        ' xUnit's Assert.Throws matches the exact type, so the call must throw System.Exception
        ' itself and not a subclass of it.
        Assert.Throws(Of Exception)(Sub() app.RegisterSignOffWithProfileNameChanged("tester", "NoSuchProfile"))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub DisplayLanguageFollowsTheOneLetterCode()
        Dim app = StartApi()
        app.SetDisplayLanguage("F")
        Assert.Equal("fr-CH", Thread.CurrentThread.CurrentCulture.Name)
        Assert.Equal("fr-CH", Thread.CurrentThread.CurrentUICulture.Name)
        ' Codes of another length leave the culture as it is; unknown letters give de-CH.
        app.SetDisplayLanguage("EN")
        Assert.Equal("fr-CH", Thread.CurrentThread.CurrentCulture.Name)
        ' A lowercase f does not count as the French code, because the letter is matched
        ' case-sensitively, so it falls to de-CH.
        app.SetDisplayLanguage("f")
        Assert.Equal("de-CH", Thread.CurrentThread.CurrentCulture.Name)
        ' The culture belongs to the thread, which can go on to run other tests, so it is put back
        ' to the invariant culture.
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Thread.CurrentThread.CurrentUICulture = CultureInfo.InvariantCulture
        app.Dispose()
    End Sub

    <Fact>
    Public Sub CountsPeriodsRoundingPartialOnesUp()
        Dim app = StartApi()
        ' VB date literals are month/day/year. 15 January to 10 February touches two months, and
        ' each is counted whole, giving 2.
        Assert.Equal(2, app.GetCountOfMonths(#1/15/2024#, #2/10/2024#))
        Assert.Equal(12, app.GetCountOfMonths(#1/1/2024#, #12/31/2024#))
        ' From 1 January to 10 July there are two full quarters plus part of a third, giving 3,
        ' and one full half plus part of another, giving 2.
        Assert.Equal(3, app.GetCountOfQuarters(#1/1/2024#, #7/10/2024#))
        Assert.Equal(4, app.GetCountOfQuarters(#1/1/2024#, #12/31/2024#))
        Assert.Equal(2, app.GetCountOfSemesters(#1/1/2024#, #7/10/2024#))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub PeriodDatesCheckThePeriodAndTheBusinessYear()
        Dim app = StartApi(77, 77)
        ' Period 5 is refused with ArgumentException even though client 77 has no business year,
        ' so the period is expected to be checked before the year is looked up.
        Assert.Throws(Of ArgumentException)(Function() app.GetPeriodDate(5, #1/1/2024#))
        ' Client 77 has no business year.
        Assert.Throws(Of InvalidOperationException)(Function() app.GetPeriodDate(1, #1/1/2024#))
        Assert.Throws(Of InvalidOperationException)(Function() app.GetNextPeriodDate(4, #1/1/2024#))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub PeriodDatesFollowTheSelectedBusinessYear()
        Dim app = StartApiWithYear(#4/1/2023#, #3/31/2024#)
        ' A year from April to March: halves start in April and October, quarters run into the
        ' next calendar year, and the step from the last quarter leaves the year.
        Assert.Equal(#4/1/2023#, app.GetPeriodDate(1, #2/10/2024#))
        ' 10 February 2024 lies in the second half of an April year, which starts on 1 October
        ' 2023.
        Assert.Equal(#10/1/2023#, app.GetPeriodDate(2, #2/10/2024#))
        Assert.Equal(#1/1/2024#, app.GetPeriodDate(3, #2/10/2024#))
        Assert.Equal(#4/1/2024#, app.GetNextPeriodDate(3, #1/1/2024#))
        ' 1 April 2024 is one day past the year's end, and the call is expected to refuse it
        ' rather than return a date.
        Assert.Throws(Of ArgumentException)(Function() app.GetPeriodDate(4, #4/1/2024#))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub AQuarterTakesTheCalendarYearOfItsStartMonth()
        Dim app = StartApiWithYear(#8/1/2023#, #7/31/2024#)
        ' A year from August: January lies in the quarter from November 2023, July in the one
        ' from May 2024.
        Assert.Equal(#11/1/2023#, app.GetPeriodDate(3, #1/15/2024#))
        Assert.Equal(#5/1/2024#, app.GetPeriodDate(3, #7/31/2024#))
        app.Dispose()
        ' With no arguments, 31 December 2024 is expected in a quarter from 1 October 2024, which
        ' is dated in the calendar year of its start month.
        app = StartApiWithYear()
        Assert.Equal(#10/1/2024#, app.GetPeriodDate(3, #12/31/2024#))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub ZipRoundTripKeepsTheFolderLayout()
        Dim app = StartApi()
        Dim root = NewTempDir()
        IO.Directory.CreateDirectory(IO.Path.Combine(root, "src", "sub"))
        Dim a = IO.Path.Combine(root, "src", "a.txt"), b = IO.Path.Combine(root, "src", "sub", "b.txt")
        IO.File.WriteAllText(a, "alpha")
        IO.File.WriteAllText(b, "beta")
        Dim zip = IO.Path.Combine(root, "files.zip")
        ' Entry names are made relative to the src folder, so b.txt comes back under sub.
        app.CreateZip({a, b}, zip, IO.Path.Combine(root, "src"))
        Dim outDir = IO.Path.Combine(root, "out")
        IO.Directory.CreateDirectory(outDir)
        ' A stale file in the destination lets the test see whether extraction empties the folder
        ' first.
        IO.File.WriteAllText(IO.Path.Combine(outDir, "old.txt"), "stale")
        Assert.Equal(2, app.ExtractZip(zip, outDir))
        Assert.Equal("beta", IO.File.ReadAllText(IO.Path.Combine(outDir, "sub", "b.txt")))
        ' The destination folder is emptied first.
        Assert.False(IO.File.Exists(IO.Path.Combine(outDir, "old.txt")))
        app.Dispose()
    End Sub

End Class

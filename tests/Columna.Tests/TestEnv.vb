Imports Ixtelix.Columna.Api
Imports Xunit

' The Api shares one data set per process, so the tests run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the Api the way the host does, on a Demo database of its own.
''' </summary>
Friend Module TestEnv

    Function NewProfileDir() As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "columna-tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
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

End Module

Imports System.IO
Imports System.Reflection

''' <summary>
''' A COM host loads the wrapper controls from their own folder but looks for the assemblies they
''' depend on only beside the host's program. This handler finds them beside this assembly.
''' </summary>
Friend Class Resolver

    Public Shared Function ResolveEventHandler(sender As Object, args As ResolveEventArgs) As Assembly
        Dim dll = Path.Combine(Path.GetDirectoryName(GetType(Resolver).Assembly.Location), New AssemblyName(args.Name).Name & ".dll")
        Return If(File.Exists(dll), Assembly.LoadFrom(dll), Nothing)
    End Function

End Class

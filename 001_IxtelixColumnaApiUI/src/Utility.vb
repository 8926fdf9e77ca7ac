' Returns Icons.Anbu when a specific file exists in the directory named by a registry value, and
' Icons.columna32x32 otherwise.
Imports System.IO
Imports Microsoft.Win32

Friend NotInheritable Class Utility
    Private Sub New()
    End Sub

    Public Shared Function GetWindowIcon() As Drawing.Icon
        If File.Exists(CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\IXTELIX\Anlage\Projekt",
                                         "Prgdir",
                                         "")) & "\anlsgstartlic.txt") Then Return Ixtelix.Columna.Api.UI.Icons.Anbu
        Return Ixtelix.Columna.Api.UI.Icons.columna32x32
    End Function

End Class

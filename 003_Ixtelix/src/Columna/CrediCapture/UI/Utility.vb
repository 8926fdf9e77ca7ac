Imports System.IO
Imports Microsoft.Win32

Namespace Columna.CrediCapture.UI

    Friend NotInheritable Class Utility
        Private Sub New()

        End Sub

        ''' <summary>
        ''' Chooses Anbu when anlsgstartlic.txt exists in the Prgdir registry folder, otherwise
        ''' columna32x32.
        ''' </summary>
        Public Shared Function GetWindowIcon() As Icon
            If File.Exists(CType(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\IXTELIX\Anlage\Projekt", "Prgdir", ""), String) + "\anlsgstartlic.txt") Then
                Return Icons.Anbu
            Else
                Return Icons.columna32x32
            End If
        End Function

    End Class

End Namespace

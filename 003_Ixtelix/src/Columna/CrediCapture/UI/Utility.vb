' Shared dialog helpers: one picks the window icon by whether a marker text file exists in the
' program directory read from the registry; the other builds a dialog around a single control with
' a row of result buttons.
Imports System.IO
Imports Microsoft.Win32

Namespace Columna.CrediCapture.UI

    Friend NotInheritable Class Utility
        Private Sub New()

        End Sub

        Public Shared Function GetWindowIcon() As Icon
            ' The Anbu icon is used only when the marker file exists in the registered Prgdir
            ' folder.
            If File.Exists(CType(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\IXTELIX\Anlage\Projekt", "Prgdir", ""), String) + "\anlsgstartlic.txt") Then
                Return Icons.Anbu
            Else
                Return Icons.columna32x32
            End If
        End Function

        ''' <summary>
        ''' Lays a dialog out around one control, with a button per result at the bottom right; a
        ''' button sets its result and closes the dialog.
        ''' </summary>
        Public Shared Sub LayOut(dialog As Form, title As String, content As Control, ParamArray results As DialogResult())
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True}
            ' RightToLeft flow puts the first added button rightmost, so iterating reversed keeps
            ' the given order left to right; for (OK, Cancel), Cancel sits at the far right.
            For Each result In results.Reverse()
                Dim button As New Button With {.Name = "cmd" & result.ToString(),
                    .Text = If(result = DialogResult.OK, "OK", If(results.Length > 1, CrediCaptureStrings.btnTxtCancel, CrediCaptureStrings.btnTxtClose))}
                AddHandler button.Click, Sub()
                                             dialog.DialogResult = result
                                             dialog.Close()
                                         End Sub
                ' The Cancel button also answers the Esc key.
                If result = DialogResult.Cancel Then dialog.CancelButton = button
                buttons.Controls.Add(button)
            Next
            dialog.Text = title
            dialog.Icon = GetWindowIcon()
            dialog.StartPosition = FormStartPosition.CenterParent
            ' Client height is the content plus the button row's preferred height, so neither
            ' overlaps.
            dialog.ClientSize = New Size(content.Width, content.Height + buttons.PreferredSize.Height)
            dialog.Controls.Add(content)
            dialog.Controls.Add(buttons)
        End Sub

    End Class

End Namespace

Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Win32

' The helpers of the ActiveX user controls in 003, 004 and 012. This one file is linked into each of
' those parts and has no Namespace of its own, so it lands in the part's root namespace, where the
' controls find it unqualified.

''' <summary>
''' OLE colours, window messages and focus handling for a Windows Forms user control that a COM
''' host embeds.
''' </summary>
Friend Module ActiveXControlHelpers
    Public Const WM_DESTROY As Integer = &H2
    Public Const WM_SETFOCUS As Integer = &H7
    Public Const WM_PARENTNOTIFY As Integer = &H210
    Public Const WM_LBUTTONDOWN As Integer = &H201
    Public Const WM_RBUTTONDOWN As Integer = &H204

    Public Function GetOleColorFromColor(color As Color) As Integer
        Return ColorTranslator.ToOle(color)
    End Function

    ''' <summary>
    ''' An OLE colour with the high bit set is a Windows system colour by index (&amp;H8000000F the
    ''' button face); it is found by name, because Mono's FromOle reads it as an RGB value.
    ''' </summary>
    Public Function GetColorFromOleColor(oleColor As Integer) As Color
        Dim index = oleColor And &HFFFFFF
        If oleColor < 0 AndAlso index < SystemColorNames.Length Then Return Color.FromName(SystemColorNames(index))
        Return ColorTranslator.FromOle(oleColor)
    End Function

    Private ReadOnly SystemColorNames As String() = {"ScrollBar", "Desktop", "ActiveCaption", "InactiveCaption", "Menu", "Window",
        "WindowFrame", "MenuText", "WindowText", "ActiveCaptionText", "ActiveBorder", "InactiveBorder", "AppWorkspace", "Highlight",
        "HighlightText", "Control", "ControlDark", "GrayText", "ControlText", "InactiveCaptionText", "ControlLightLight",
        "ControlDarkDark", "ControlLight", "InfoText", "Info"}

    ''' <summary>
    ''' Focus that moves to the host leaves Windows Forms unaware, so the child that had it is
    ''' validated here as a form would do it.
    ''' </summary>
    Public Sub HandleFocus(ctl As UserControl)
        If Not ctl.ContainsFocus Then ctl.Validate()
    End Sub

    ''' <summary>Lets the control and all its children report losing focus to handler.</summary>
    Public Sub WireUpHandlers(ctl As Control, handler As EventHandler)
        AddHandler ctl.LostFocus, handler
        For Each child As Control In ctl.Controls
            WireUpHandlers(child, handler)
        Next
    End Sub
End Module

''' <summary>
''' The registry entries that make a COM-visible user control an ActiveX control, under
''' HKEY_CLASSES_ROOT\CLSID\{class id}.
''' </summary>
Friend Module ComRegistration

    Private Function ControlKeys(t As Type, codeBase As String, bitmapId As String) As String(,)
        Return {{"Control", ""}, {"MiscStatus", "0"}, {"MiscStatus\1", "131457"},
                {"ToolboxBitmap32", codeBase & ", " & bitmapId}}
    End Function

    Public Sub RegisterControl(t As Type, bitmapId As String)
        Dim keys = ControlKeys(t, t.Assembly.Location, bitmapId)
        Using clsid = Registry.ClassesRoot.CreateSubKey("CLSID\" & t.GUID.ToString("B"))
            For i = 0 To keys.GetUpperBound(0)
                Using key = clsid.CreateSubKey(keys(i, 0))
                    key.SetValue("", keys(i, 1))
                End Using
            Next
        End Using
    End Sub

    Public Sub UnregisterControl(t As Type)
        Dim keys = ControlKeys(t, "", "")
        Using clsid = Registry.ClassesRoot.OpenSubKey("CLSID\" & t.GUID.ToString("B"), True)
            If clsid Is Nothing Then Return
            For i = 0 To keys.GetUpperBound(0)
                clsid.DeleteSubKeyTree(keys(i, 0), False)
            Next
        End Using
    End Sub

    ''' <summary>The same entries as .reg text; customCodeBasePath, when given, names the DLL.</summary>
    Public Function RegFileGenControl(t As Type, customCodeBasePath As String, bitmapId As String) As String
        Dim keys = ControlKeys(t, If(String.IsNullOrEmpty(customCodeBasePath), t.Assembly.Location, customCodeBasePath), bitmapId)
        Dim reg As New System.Text.StringBuilder()
        For i = 0 To keys.GetUpperBound(0)
            reg.AppendLine($"[HKEY_CLASSES_ROOT\CLSID\{t.GUID:B}\{keys(i, 0)}]")
            reg.AppendLine($"@=""{keys(i, 1).Replace("\", "\\")}""").AppendLine()
        Next
        Return reg.ToString()
    End Function
End Module

''' <summary>Marks a control's function that gives its registry entries as .reg text.</summary>
<AttributeUsage(AttributeTargets.Method)>
Friend NotInheritable Class ComRegFileGenFunctionAttribute
    Inherits Attribute
End Class

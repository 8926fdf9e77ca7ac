' Declares a COM-visible interface with one method that saves settings back to the database.
Imports System.Runtime.InteropServices

<ComVisible(True)>
<Guid("32BDE3EC-9225-45CE-A3BC-665BFAD5031B")>
Public Interface ISettings
    <System.ComponentModel.Description("Speichert die Einstellungen zurück in die Datenbank.")>
    Function SaveSettings() As Integer
End Interface

' COM-visible contract for manual depreciation methods: creating and editing a method, and
' editing, re-planning and deleting its values per asset. Every member takes the Application
' instance as its last argument. The value operations identify their target by method and asset,
' and all except temporary deletion also by plan and column setting.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ComVisible(True)>
<Guid("EDB62D8F-C316-4A6B-930A-29D3E68E2DE8")>
Public Interface IManualDepreciationManager
    Sub NewDepreciationMethod(anlApp As Application)
    Sub EditDepreciationMethod(deprecationMethodId As Integer, viewOnly As Boolean, anlApp As Application)
    <Description("Zeigt den Dialog zum bearbeiten der Werte für eine Manuelle Abschreibungsmethode an. Gibt 1 zurück, wenn gespeichert wurde sonst 2 für Abbruch.")>
    Function EditManualMethodValues(deprecationMethodId As Integer, assetId As Integer, planId As Integer, colSetting As Integer, anlApp As Application) As Integer
    Sub ChangeManualMethodValuesPlanId(deprecationMethodId As Integer, assetId As Integer, planId As Integer, colSetting As Integer, anlApp As Application)
    Sub DeleteTemporaryManualMethodValues(deprecationMethodId As Integer, assetId As Integer, anlApp As Application)
    Sub DeleteManualMethodValuesByPlanId(deprecationMethodId As Integer, assetId As Integer, planId As Integer, colSetting As Integer, anlApp As Application)
End Interface

' Selects how depreciation continues past the regular plan. None is implicitly 0 and has no
' display label. The other six have explicit values 1 to 6, each with a TxDisplayName label.
' Values 3 and 4 work with a fixed duration.
Imports System.Runtime.InteropServices
Imports Ixtelix.TextTranslation

<ComVisible(True)>
<Guid("7e8cc120-a23b-465e-8014-ee443df38b3c")>
Public Enum OverDepreciationType

    None

    <TxDisplayName(25, "", 109, 1, "mit letztem abgs. Betrag")> mit_letztem_abgs_Betrag = 1
    <TxDisplayName(25, "", 109, 2, "mit Prozentsatz von letztem abgs. Betrag")> mit_Prozentsatz_von_letztem_abgs_Betrag = 2
    <TxDisplayName(25, "", 109, 3, "Betrag mit fester Dauer")> Betrag_mit_fester_Dauer = 3
    <TxDisplayName(25, "", 109, 4, "Prozentsatz vom Anfangswert mit fester Dauer")> Prozentsatz_vom_Anfangswert_mit_fester_Dauer = 4
    <TxDisplayName(25, "", 109, 5, "mit festem Betrag")> mit_festem_Betrag = 5
    <TxDisplayName(25, "", 109, 6, "mit festem Prozentsatz")> mit_festem_Prozentsatz = 6

End Enum

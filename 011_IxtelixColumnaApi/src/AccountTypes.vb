' Defines two flag enumerations that classify accounts: AccountTypes for the main kind and
' AccountSubTypes for a finer subdivision. Both are exposed to COM under fixed GUIDs. Every member
' carries a Description text, and many also carry a TxDescription whose last argument repeats that
' same text.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.Data.Core
Imports Ixtelix.TextTranslation

''' <summary>
''' Values are distinct powers of two, so kinds can be combined with Or and None stays 0; for
''' example, CostType Or CostCenter gives 3. IAccount.Type and IAccountRange.Type hold values of
''' this enum.
''' </summary>
<Flags(), ComVisible(True), Guid("70F9B2DC-51F0-4946-9637-1B45A4E38E7E")> Public Enum AccountTypes
    <Description("Keine")> None = 0
    <TxDescription(25, 76, 10, "Kostenart"), Description("Kostenart")> CostType = 1
    <TxDescription(25, 76, 11, "Kostenstelle"), Description("Kostenstelle")> CostCenter = 2
    <TxDescription(25, 162, 2, "Kostenträger"), Description("Kostenträger")> ProfitCenter = 4
    <TxDescription(25, 177, 7, "Bilanz"), Description("Bilanz")> Balance = 8
    <TxDescription(25, 177, 8, "Erfolg"), Description("Erfolg")> Profit = 16
    <Description("Debitor")> Customer = 32
    <Description("Kreditor")> Supplier = 64
    <Description("Projekt")> Project = 128
End Enum

''' <summary>
''' Powers of two from 1 up to 8192, combinable like AccountTypes. CostCenter here is 8192 and is
''' separate from AccountTypes.CostCenter, which is 2.
''' </summary>
<Flags(), ComVisible(True), Guid("BD8D3873-A12B-47EC-B9EB-84D2DB63DF0F")> Public Enum AccountSubTypes
    <Description("Keine")> None = 0
    <TxDescription(25, 177, 4, "Vorkostenstelle"), Description("Vorkostenstelle")> PreliminaryCostCenter = 1
    <TxDescription(25, 177, 3, "Hauptkostenstelle"), Description("Hauptkostenstelle")> PrimaryCostCenter = 2
    <TxDescription(25, 177, 2, "Hilfskostenstelle"), Description("Hilfskostenstelle")> ServiceCostCenter = 4
    <TxDescription(25, 177, 14, "Aufwand"), Description("Aufwand")> Expense = 8
    <TxDescription(25, 177, 13, "Ertrag"), Description("Ertrag")> Revenue = 16
    <TxDescription(25, 177, 11, "aktiv"), Description("aktiv")> Active = 32
    <TxDescription(25, 177, 12, "passiv"), Description("passiv")> Passive = 64
    <TxDescription(25, 178, 6, "Kosten"), Description("Kosten")> Cost = 128
    <Description("Debitoren-Kontokorrent")> DebitorCurrentAccount = 256
    <Description("Zwischenkonto")> SuspenseAccount = 512
    <Description("Kreditoren-Kontokorrent")> CreditorCurrentAccount = 1024
    <Description("Quellensteuer")> WithholdingTaxHoldingAccount = 2048
    <Description("Kostenumlage")> FunctionForCostTrueing = 4096
    <Description("Kostenstelle")> CostCenter = 8192
End Enum

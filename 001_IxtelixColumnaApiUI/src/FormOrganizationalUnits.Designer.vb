<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOrganizationalUnits
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ControlOrganizationalUnits1 = New Ixtelix.Columna.Api.UI.ControlOrganizationalUnits()
        Me.FormStateSaver1 = New Ixtelix.Utilities.PositionSaver.FormStateSaver()
        Me.TxtLabelProvider1 = New Ixtelix.TextTranslation.Component.TxtLabelProvider()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.ControlOrganizationalUnits1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(631, 327)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Schliessen"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdClose, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 7))
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ControlOrganizationalUnits1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdClose, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(709, 353)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'ControlOrganizationalUnits1
        '
        Me.ControlOrganizationalUnits1.App = Nothing
        Me.ControlOrganizationalUnits1.DataSource = GetType(Ixtelix.Columna.Api.OrganizationalUnits)
        Me.ControlOrganizationalUnits1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlOrganizationalUnits1.Location = New System.Drawing.Point(3, 3)
        Me.ControlOrganizationalUnits1.Name = "ControlOrganizationalUnits1"
        Me.ControlOrganizationalUnits1.Size = New System.Drawing.Size(703, 318)
        Me.ControlOrganizationalUnits1.SubOrganizationalUnitsDataSource = GetType(Ixtelix.Columna.Api.OrganizationalUnits)
        Me.ControlOrganizationalUnits1.TabIndex = 0
        '
        'FormStateSaver1
        '
        Me.FormStateSaver1.FormToSave = Me
        '
        'TxtLabelProvider1
        '
        Me.TxtLabelProvider1.ProductNumber = 25
        '
        'FormOrganizationalUnits
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(709, 353)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MinimumSize = New System.Drawing.Size(725, 392)
        Me.Name = "FormOrganizationalUnits"
        Me.Text = "Organisatorische Einheiten"
        Me.TxtLabelProvider1.SetTxtLabel1(Me, New Ixtelix.TextTranslation.Component.TxtLabelKey(48, 1))
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.ControlOrganizationalUnits1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents ControlOrganizationalUnits1 As ControlOrganizationalUnits
    Friend WithEvents cmdClose As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Private WithEvents FormStateSaver1 As Ixtelix.Utilities.PositionSaver.FormStateSaver
    Friend WithEvents TxtLabelProvider1 As TextTranslation.Component.TxtLabelProvider
End Class

Namespace Taldadex.CrediCapture.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ControlOverTakeOptions
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlOverTakeOptions))
        Dim TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
        chkApplySetBookingTextAsAssetName = New System.Windows.Forms.CheckBox()
        OverTakeOptionsBindingSource = New System.Windows.Forms.BindingSource(components)
        chkApplyFibuInitialValue = New System.Windows.Forms.CheckBox()
        chkApplyBebuInitialValue = New System.Windows.Forms.CheckBox()
        chkApplyMarketValue = New System.Windows.Forms.CheckBox()
        chkApplyPurchasePrice = New System.Windows.Forms.CheckBox()
        chkApplyInsuranceValue = New System.Windows.Forms.CheckBox()
        chkApplyAnbuInitialValue = New System.Windows.Forms.CheckBox()
        chkImportPersonalAccount = New System.Windows.Forms.CheckBox()
        chkApplySetOPTextAsComment = New System.Windows.Forms.CheckBox()
        grpAssumeValues = New System.Windows.Forms.GroupBox()
        TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        TableLayoutPanel1.SuspendLayout()
        CType(OverTakeOptionsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        grpAssumeValues.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(TableLayoutPanel1, "TableLayoutPanel1")
        TableLayoutPanel1.Controls.Add(Me.chkApplySetBookingTextAsAssetName, 0, 10)
        TableLayoutPanel1.Controls.Add(Me.chkApplyFibuInitialValue, 0, 1)
        TableLayoutPanel1.Controls.Add(Me.chkApplyBebuInitialValue, 0, 2)
        TableLayoutPanel1.Controls.Add(Me.chkApplyMarketValue, 0, 5)
        TableLayoutPanel1.Controls.Add(Me.chkApplyPurchasePrice, 0, 4)
        TableLayoutPanel1.Controls.Add(Me.chkApplyInsuranceValue, 0, 6)
        TableLayoutPanel1.Controls.Add(Me.chkApplyAnbuInitialValue, 0, 0)
        TableLayoutPanel1.Controls.Add(Me.chkImportPersonalAccount, 0, 8)
        TableLayoutPanel1.Controls.Add(Me.chkApplySetOPTextAsComment, 0, 9)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'chkApplySetBookingTextAsAssetName
        '
        resources.ApplyResources(Me.chkApplySetBookingTextAsAssetName, "chkApplySetBookingTextAsAssetName")
        Me.chkApplySetBookingTextAsAssetName.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.OverTakeOptionsBindingSource, "ApplySetBookingTextAsAssetName", True))
        Me.chkApplySetBookingTextAsAssetName.Name = "chkApplySetBookingTextAsAssetName"
        Me.chkApplySetBookingTextAsAssetName.UseVisualStyleBackColor = True
        '
        'OverTakeOptionsBindingSource
        '
        Me.OverTakeOptionsBindingSource.DataSource = GetType(Ixtelix.Columna.CrediCapture.OverTakeOptions)
        '
        'chkApplyFibuInitialValue
        '
        resources.ApplyResources(Me.chkApplyFibuInitialValue, "chkApplyFibuInitialValue")
        Me.chkApplyFibuInitialValue.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.OverTakeOptionsBindingSource, "ApplyFibuInitialValue", True))
        Me.chkApplyFibuInitialValue.Name = "chkApplyFibuInitialValue"
        Me.chkApplyFibuInitialValue.UseVisualStyleBackColor = True
        '
        'chkApplyBebuInitialValue
        '
        resources.ApplyResources(Me.chkApplyBebuInitialValue, "chkApplyBebuInitialValue")
        Me.chkApplyBebuInitialValue.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.OverTakeOptionsBindingSource, "ApplyBebuInitialValue", True))
        Me.chkApplyBebuInitialValue.Name = "chkApplyBebuInitialValue"
        Me.chkApplyBebuInitialValue.UseVisualStyleBackColor = True
        '
        'chkApplyMarketValue
        '
        resources.ApplyResources(Me.chkApplyMarketValue, "chkApplyMarketValue")
        Me.chkApplyMarketValue.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.OverTakeOptionsBindingSource, "ApplyMarketValue", True))
        Me.chkApplyMarketValue.Name = "chkApplyMarketValue"
        Me.chkApplyMarketValue.UseVisualStyleBackColor = True
        '
        'chkApplyPurchasePrice
        '
        resources.ApplyResources(Me.chkApplyPurchasePrice, "chkApplyPurchasePrice")
        Me.chkApplyPurchasePrice.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.OverTakeOptionsBindingSource, "ApplyPurchasePrice", True))
        Me.chkApplyPurchasePrice.Name = "chkApplyPurchasePrice"
        Me.chkApplyPurchasePrice.UseVisualStyleBackColor = True
        '
        'chkApplyInsuranceValue
        '
        resources.ApplyResources(Me.chkApplyInsuranceValue, "chkApplyInsuranceValue")
        Me.chkApplyInsuranceValue.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.OverTakeOptionsBindingSource, "ApplyInsuranceValue", True))
        Me.chkApplyInsuranceValue.Name = "chkApplyInsuranceValue"
        Me.chkApplyInsuranceValue.UseVisualStyleBackColor = True
        '
        'chkApplyAnbuInitialValue
        '
        resources.ApplyResources(Me.chkApplyAnbuInitialValue, "chkApplyAnbuInitialValue")
        Me.chkApplyAnbuInitialValue.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.OverTakeOptionsBindingSource, "ApplyAnbuInitialValue", True))
        Me.chkApplyAnbuInitialValue.Name = "chkApplyAnbuInitialValue"
        Me.chkApplyAnbuInitialValue.UseVisualStyleBackColor = True
        '
        'chkImportPersonalAccount
        '
        resources.ApplyResources(Me.chkImportPersonalAccount, "chkImportPersonalAccount")
        Me.chkImportPersonalAccount.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.OverTakeOptionsBindingSource, "ImportPersonalAccount", True))
        Me.chkImportPersonalAccount.Name = "chkImportPersonalAccount"
        Me.chkImportPersonalAccount.UseVisualStyleBackColor = True
        '
        'chkApplySetOPTextAsComment
        '
        resources.ApplyResources(Me.chkApplySetOPTextAsComment, "chkApplySetOPTextAsComment")
        Me.chkApplySetOPTextAsComment.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.OverTakeOptionsBindingSource, "ApplySetOPTextAsComment", True))
        Me.chkApplySetOPTextAsComment.Name = "chkApplySetOPTextAsComment"
        Me.chkApplySetOPTextAsComment.UseVisualStyleBackColor = True
        '
        'grpAssumeValues
        '
        grpAssumeValues.Controls.Add(TableLayoutPanel1)
        resources.ApplyResources(grpAssumeValues, "grpAssumeValues")
        grpAssumeValues.Name = "grpAssumeValues"
        grpAssumeValues.TabStop = False
        '
        'ControlOverTakeOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(grpAssumeValues)
        Me.Name = "ControlOverTakeOptions"
        TableLayoutPanel1.ResumeLayout(False)
        TableLayoutPanel1.PerformLayout()
        CType(OverTakeOptionsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        grpAssumeValues.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents grpAssumeValues As GroupBox
    Private WithEvents chkApplyAnbuInitialValue As CheckBox
    Private WithEvents chkApplyFibuInitialValue As CheckBox
    Private WithEvents chkApplyBebuInitialValue As CheckBox
    Private WithEvents chkApplyPurchasePrice As CheckBox
    Private WithEvents chkApplyMarketValue As CheckBox
    Private WithEvents chkApplyInsuranceValue As CheckBox
    Private WithEvents chkImportPersonalAccount As CheckBox
    Private WithEvents chkApplySetOPTextAsComment As CheckBox
    Private WithEvents OverTakeOptionsBindingSource As BindingSource
    Private WithEvents chkApplySetBookingTextAsAssetName As System.Windows.Forms.CheckBox
End Class
End Namespace

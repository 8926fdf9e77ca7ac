<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlHistoryBooking
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.grpAnbu = New System.Windows.Forms.GroupBox()
        Me.AnbuBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblAnbuDocumentDate = New System.Windows.Forms.Label()
        Me.txtAnbuDocumentDate = New System.Windows.Forms.TextBox()
        Me.lblAnbuAmount = New System.Windows.Forms.Label()
        Me.txtAnbuAmount = New System.Windows.Forms.TextBox()
        Me.lblAnbuDescription = New System.Windows.Forms.Label()
        Me.txtAnbuDescription = New System.Windows.Forms.TextBox()
        Me.grpFibu = New System.Windows.Forms.GroupBox()
        Me.FibuBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblFibuDocumentDate = New System.Windows.Forms.Label()
        Me.txtFibuDocumentDate = New System.Windows.Forms.TextBox()
        Me.lblFibuAmount = New System.Windows.Forms.Label()
        Me.txtFibuAmount = New System.Windows.Forms.TextBox()
        Me.lblFibuDescription = New System.Windows.Forms.Label()
        Me.txtFibuDescription = New System.Windows.Forms.TextBox()
        Me.grpBebu = New System.Windows.Forms.GroupBox()
        Me.BebuBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblBebuDocumentDate = New System.Windows.Forms.Label()
        Me.txtBebuDocumentDate = New System.Windows.Forms.TextBox()
        Me.lblBebuAmount = New System.Windows.Forms.Label()
        Me.txtBebuAmount = New System.Windows.Forms.TextBox()
        Me.lblBebuDescription = New System.Windows.Forms.Label()
        Me.txtBebuDescription = New System.Windows.Forms.TextBox()
        CType(Me.AnbuBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FibuBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BebuBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpAnbu
        '
        Me.grpAnbu.Controls.Add(Me.lblAnbuDocumentDate)
        Me.grpAnbu.Controls.Add(Me.txtAnbuDocumentDate)
        Me.grpAnbu.Controls.Add(Me.lblAnbuAmount)
        Me.grpAnbu.Controls.Add(Me.txtAnbuAmount)
        Me.grpAnbu.Controls.Add(Me.lblAnbuDescription)
        Me.grpAnbu.Controls.Add(Me.txtAnbuDescription)
        Me.grpAnbu.Location = New System.Drawing.Point(3, 3)
        Me.grpAnbu.Name = "grpAnbu"
        Me.grpAnbu.Size = New System.Drawing.Size(432, 92)
        Me.grpAnbu.TabIndex = 0
        Me.grpAnbu.TabStop = False
        Me.grpAnbu.Text = "Anlagenbuchhaltung"
        '
        'lblAnbuDocumentDate
        '
        Me.lblAnbuDocumentDate.AutoSize = True
        Me.lblAnbuDocumentDate.Location = New System.Drawing.Point(10, 21)
        Me.lblAnbuDocumentDate.Name = "lblAnbuDocumentDate"
        Me.lblAnbuDocumentDate.Text = "Datum"
        '
        'txtAnbuDocumentDate
        '
        Me.txtAnbuDocumentDate.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AnbuBindingSource, "DocumentDate", True))
        Me.txtAnbuDocumentDate.Location = New System.Drawing.Point(70, 18)
        Me.txtAnbuDocumentDate.Name = "txtAnbuDocumentDate"
        Me.txtAnbuDocumentDate.Size = New System.Drawing.Size(100, 20)
        Me.txtAnbuDocumentDate.TabIndex = 0
        '
        'lblAnbuAmount
        '
        Me.lblAnbuAmount.AutoSize = True
        Me.lblAnbuAmount.Location = New System.Drawing.Point(10, 45)
        Me.lblAnbuAmount.Name = "lblAnbuAmount"
        Me.lblAnbuAmount.Text = "Betrag"
        '
        'txtAnbuAmount
        '
        Me.txtAnbuAmount.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AnbuBindingSource, "Amount", True))
        Me.txtAnbuAmount.Location = New System.Drawing.Point(70, 42)
        Me.txtAnbuAmount.Name = "txtAnbuAmount"
        Me.txtAnbuAmount.Size = New System.Drawing.Size(100, 20)
        Me.txtAnbuAmount.TabIndex = 1
        '
        'lblAnbuDescription
        '
        Me.lblAnbuDescription.AutoSize = True
        Me.lblAnbuDescription.Location = New System.Drawing.Point(10, 69)
        Me.lblAnbuDescription.Name = "lblAnbuDescription"
        Me.lblAnbuDescription.Text = "Text"
        '
        'txtAnbuDescription
        '
        Me.txtAnbuDescription.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AnbuBindingSource, "Description", True))
        Me.txtAnbuDescription.Location = New System.Drawing.Point(70, 66)
        Me.txtAnbuDescription.Name = "txtAnbuDescription"
        Me.txtAnbuDescription.Size = New System.Drawing.Size(300, 20)
        Me.txtAnbuDescription.TabIndex = 2
        '
        'AnbuBindingSource
        '
        Me.AnbuBindingSource.DataSource = GetType(Ixtelix.Columna.Api.Booking)
        '
        'grpFibu
        '
        Me.grpFibu.Controls.Add(Me.lblFibuDocumentDate)
        Me.grpFibu.Controls.Add(Me.txtFibuDocumentDate)
        Me.grpFibu.Controls.Add(Me.lblFibuAmount)
        Me.grpFibu.Controls.Add(Me.txtFibuAmount)
        Me.grpFibu.Controls.Add(Me.lblFibuDescription)
        Me.grpFibu.Controls.Add(Me.txtFibuDescription)
        Me.grpFibu.Location = New System.Drawing.Point(3, 101)
        Me.grpFibu.Name = "grpFibu"
        Me.grpFibu.Size = New System.Drawing.Size(432, 92)
        Me.grpFibu.TabIndex = 1
        Me.grpFibu.TabStop = False
        Me.grpFibu.Text = "Finanzbuchhaltung"
        '
        'lblFibuDocumentDate
        '
        Me.lblFibuDocumentDate.AutoSize = True
        Me.lblFibuDocumentDate.Location = New System.Drawing.Point(10, 21)
        Me.lblFibuDocumentDate.Name = "lblFibuDocumentDate"
        Me.lblFibuDocumentDate.Text = "Datum"
        '
        'txtFibuDocumentDate
        '
        Me.txtFibuDocumentDate.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FibuBindingSource, "DocumentDate", True))
        Me.txtFibuDocumentDate.Location = New System.Drawing.Point(70, 18)
        Me.txtFibuDocumentDate.Name = "txtFibuDocumentDate"
        Me.txtFibuDocumentDate.Size = New System.Drawing.Size(100, 20)
        Me.txtFibuDocumentDate.TabIndex = 0
        '
        'lblFibuAmount
        '
        Me.lblFibuAmount.AutoSize = True
        Me.lblFibuAmount.Location = New System.Drawing.Point(10, 45)
        Me.lblFibuAmount.Name = "lblFibuAmount"
        Me.lblFibuAmount.Text = "Betrag"
        '
        'txtFibuAmount
        '
        Me.txtFibuAmount.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FibuBindingSource, "Amount", True))
        Me.txtFibuAmount.Location = New System.Drawing.Point(70, 42)
        Me.txtFibuAmount.Name = "txtFibuAmount"
        Me.txtFibuAmount.Size = New System.Drawing.Size(100, 20)
        Me.txtFibuAmount.TabIndex = 1
        '
        'lblFibuDescription
        '
        Me.lblFibuDescription.AutoSize = True
        Me.lblFibuDescription.Location = New System.Drawing.Point(10, 69)
        Me.lblFibuDescription.Name = "lblFibuDescription"
        Me.lblFibuDescription.Text = "Text"
        '
        'txtFibuDescription
        '
        Me.txtFibuDescription.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FibuBindingSource, "Description", True))
        Me.txtFibuDescription.Location = New System.Drawing.Point(70, 66)
        Me.txtFibuDescription.Name = "txtFibuDescription"
        Me.txtFibuDescription.Size = New System.Drawing.Size(300, 20)
        Me.txtFibuDescription.TabIndex = 2
        '
        'FibuBindingSource
        '
        Me.FibuBindingSource.DataSource = GetType(Ixtelix.Columna.Api.Booking)
        '
        'grpBebu
        '
        Me.grpBebu.Controls.Add(Me.lblBebuDocumentDate)
        Me.grpBebu.Controls.Add(Me.txtBebuDocumentDate)
        Me.grpBebu.Controls.Add(Me.lblBebuAmount)
        Me.grpBebu.Controls.Add(Me.txtBebuAmount)
        Me.grpBebu.Controls.Add(Me.lblBebuDescription)
        Me.grpBebu.Controls.Add(Me.txtBebuDescription)
        Me.grpBebu.Location = New System.Drawing.Point(3, 199)
        Me.grpBebu.Name = "grpBebu"
        Me.grpBebu.Size = New System.Drawing.Size(432, 92)
        Me.grpBebu.TabIndex = 2
        Me.grpBebu.TabStop = False
        Me.grpBebu.Text = "Betriebsbuchhaltung"
        '
        'lblBebuDocumentDate
        '
        Me.lblBebuDocumentDate.AutoSize = True
        Me.lblBebuDocumentDate.Location = New System.Drawing.Point(10, 21)
        Me.lblBebuDocumentDate.Name = "lblBebuDocumentDate"
        Me.lblBebuDocumentDate.Text = "Datum"
        '
        'txtBebuDocumentDate
        '
        Me.txtBebuDocumentDate.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BebuBindingSource, "DocumentDate", True))
        Me.txtBebuDocumentDate.Location = New System.Drawing.Point(70, 18)
        Me.txtBebuDocumentDate.Name = "txtBebuDocumentDate"
        Me.txtBebuDocumentDate.Size = New System.Drawing.Size(100, 20)
        Me.txtBebuDocumentDate.TabIndex = 0
        '
        'lblBebuAmount
        '
        Me.lblBebuAmount.AutoSize = True
        Me.lblBebuAmount.Location = New System.Drawing.Point(10, 45)
        Me.lblBebuAmount.Name = "lblBebuAmount"
        Me.lblBebuAmount.Text = "Betrag"
        '
        'txtBebuAmount
        '
        Me.txtBebuAmount.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BebuBindingSource, "Amount", True))
        Me.txtBebuAmount.Location = New System.Drawing.Point(70, 42)
        Me.txtBebuAmount.Name = "txtBebuAmount"
        Me.txtBebuAmount.Size = New System.Drawing.Size(100, 20)
        Me.txtBebuAmount.TabIndex = 1
        '
        'lblBebuDescription
        '
        Me.lblBebuDescription.AutoSize = True
        Me.lblBebuDescription.Location = New System.Drawing.Point(10, 69)
        Me.lblBebuDescription.Name = "lblBebuDescription"
        Me.lblBebuDescription.Text = "Text"
        '
        'txtBebuDescription
        '
        Me.txtBebuDescription.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.BebuBindingSource, "Description", True))
        Me.txtBebuDescription.Location = New System.Drawing.Point(70, 66)
        Me.txtBebuDescription.Name = "txtBebuDescription"
        Me.txtBebuDescription.Size = New System.Drawing.Size(300, 20)
        Me.txtBebuDescription.TabIndex = 2
        '
        'BebuBindingSource
        '
        Me.BebuBindingSource.DataSource = GetType(Ixtelix.Columna.Api.Booking)
        '
        'ControlHistoryBooking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpAnbu)
        Me.Controls.Add(Me.grpFibu)
        Me.Controls.Add(Me.grpBebu)
        Me.Name = "ControlHistoryBooking"
        Me.Size = New System.Drawing.Size(438, 350)
        CType(Me.AnbuBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FibuBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BebuBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblAnbuDocumentDate As System.Windows.Forms.Label
    Friend WithEvents txtAnbuDocumentDate As System.Windows.Forms.TextBox
    Friend WithEvents lblAnbuAmount As System.Windows.Forms.Label
    Friend WithEvents txtAnbuAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblAnbuDescription As System.Windows.Forms.Label
    Friend WithEvents txtAnbuDescription As System.Windows.Forms.TextBox
    Friend WithEvents grpAnbu As System.Windows.Forms.GroupBox
    Private WithEvents AnbuBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents lblFibuDocumentDate As System.Windows.Forms.Label
    Friend WithEvents txtFibuDocumentDate As System.Windows.Forms.TextBox
    Friend WithEvents lblFibuAmount As System.Windows.Forms.Label
    Friend WithEvents txtFibuAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblFibuDescription As System.Windows.Forms.Label
    Friend WithEvents txtFibuDescription As System.Windows.Forms.TextBox
    Friend WithEvents grpFibu As System.Windows.Forms.GroupBox
    Private WithEvents FibuBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents lblBebuDocumentDate As System.Windows.Forms.Label
    Friend WithEvents txtBebuDocumentDate As System.Windows.Forms.TextBox
    Friend WithEvents lblBebuAmount As System.Windows.Forms.Label
    Friend WithEvents txtBebuAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblBebuDescription As System.Windows.Forms.Label
    Friend WithEvents txtBebuDescription As System.Windows.Forms.TextBox
    Friend WithEvents grpBebu As System.Windows.Forms.GroupBox
    Private WithEvents BebuBindingSource As System.Windows.Forms.BindingSource
End Class

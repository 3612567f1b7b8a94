Imports Perhonen
Namespace Global.Selvevo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fInvoicesToEmail
    Inherits Base.fBaseForm

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fInvoicesToEmail))
        Me.grdContents = New System.Windows.Forms.DataGridView()
        Me.Valittu = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.invoicenumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.invoicedate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.invoiceduedate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.invoicecustomername1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.radInvoiceStateNotReady = New System.Windows.Forms.RadioButton()
        Me.radInvoiceStateSent = New System.Windows.Forms.RadioButton()
        Me.radInvoiceStatePaymentReminder = New System.Windows.Forms.RadioButton()
        Me.radInvoiceStateInCollection = New System.Windows.Forms.RadioButton()
        Me.grdInvoiceState = New System.Windows.Forms.GroupBox()
        Me.btnValitseKaikki = New System.Windows.Forms.Button()
        Me.btnPrintToEmail = New System.Windows.Forms.Button()
        Me.btnPoistaValinnat = New System.Windows.Forms.Button()
        Me.btnPrintEinvoices = New System.Windows.Forms.Button()
        CType(Me.grdContents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grdInvoiceState.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdContents
        '
        Me.grdContents.AllowUserToAddRows = False
        Me.grdContents.AllowUserToDeleteRows = False
        Me.grdContents.AllowUserToOrderColumns = True
        Me.grdContents.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdContents.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdContents.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Valittu, Me.invoicenumber, Me.invoicedate, Me.invoiceduedate, Me.invoicecustomername1})
        Me.grdContents.Location = New System.Drawing.Point(0, 52)
        Me.grdContents.Name = "grdContents"
        Me.grdContents.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdContents.Size = New System.Drawing.Size(856, 284)
        Me.grdContents.TabIndex = 1
        '
        'Valittu
        '
        Me.Valittu.HeaderText = "Valittu"
        Me.Valittu.Name = "Valittu"
        Me.Valittu.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Valittu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Valittu.Width = 50
        '
        'invoicenumber
        '
        Me.invoicenumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.invoicenumber.DataPropertyName = "invoicenumber"
        Me.invoicenumber.HeaderText = "Laskunumero"
        Me.invoicenumber.Name = "invoicenumber"
        Me.invoicenumber.ReadOnly = True
        Me.invoicenumber.Width = 96
        '
        'invoicedate
        '
        Me.invoicedate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.invoicedate.DataPropertyName = "invoicedate"
        Me.invoicedate.HeaderText = "Päivämäärä"
        Me.invoicedate.Name = "invoicedate"
        Me.invoicedate.ReadOnly = True
        Me.invoicedate.Width = 88
        '
        'invoiceduedate
        '
        Me.invoiceduedate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.invoiceduedate.DataPropertyName = "invoiceduedate"
        Me.invoiceduedate.HeaderText = "Eräpäivä"
        Me.invoiceduedate.Name = "invoiceduedate"
        Me.invoiceduedate.ReadOnly = True
        Me.invoiceduedate.Width = 74
        '
        'invoicecustomername1
        '
        Me.invoicecustomername1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.invoicecustomername1.DataPropertyName = "invoicecustomername1"
        Me.invoicecustomername1.HeaderText = "Asiakas"
        Me.invoicecustomername1.Name = "invoicecustomername1"
        Me.invoicecustomername1.ReadOnly = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(781, 15)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Näytä"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'radInvoiceStateNotReady
        '
        Me.radInvoiceStateNotReady.AutoSize = True
        Me.radInvoiceStateNotReady.Checked = True
        Me.radInvoiceStateNotReady.Location = New System.Drawing.Point(6, 19)
        Me.radInvoiceStateNotReady.Name = "radInvoiceStateNotReady"
        Me.radInvoiceStateNotReady.Size = New System.Drawing.Size(61, 17)
        Me.radInvoiceStateNotReady.TabIndex = 50
        Me.radInvoiceStateNotReady.TabStop = True
        Me.radInvoiceStateNotReady.Text = "Kesken"
        Me.radInvoiceStateNotReady.UseVisualStyleBackColor = True
        '
        'radInvoiceStateSent
        '
        Me.radInvoiceStateSent.AutoSize = True
        Me.radInvoiceStateSent.Location = New System.Drawing.Point(74, 19)
        Me.radInvoiceStateSent.Name = "radInvoiceStateSent"
        Me.radInvoiceStateSent.Size = New System.Drawing.Size(69, 17)
        Me.radInvoiceStateSent.TabIndex = 50
        Me.radInvoiceStateSent.Text = "Lähetetty"
        Me.radInvoiceStateSent.UseVisualStyleBackColor = True
        '
        'radInvoiceStatePaymentReminder
        '
        Me.radInvoiceStatePaymentReminder.AutoSize = True
        Me.radInvoiceStatePaymentReminder.Location = New System.Drawing.Point(150, 19)
        Me.radInvoiceStatePaymentReminder.Name = "radInvoiceStatePaymentReminder"
        Me.radInvoiceStatePaymentReminder.Size = New System.Drawing.Size(97, 17)
        Me.radInvoiceStatePaymentReminder.TabIndex = 50
        Me.radInvoiceStatePaymentReminder.Text = "Maksukehoitus"
        Me.radInvoiceStatePaymentReminder.UseVisualStyleBackColor = True
        '
        'radInvoiceStateInCollection
        '
        Me.radInvoiceStateInCollection.AutoSize = True
        Me.radInvoiceStateInCollection.Location = New System.Drawing.Point(254, 19)
        Me.radInvoiceStateInCollection.Name = "radInvoiceStateInCollection"
        Me.radInvoiceStateInCollection.Size = New System.Drawing.Size(77, 17)
        Me.radInvoiceStateInCollection.TabIndex = 50
        Me.radInvoiceStateInCollection.Text = "Perinnässä"
        Me.radInvoiceStateInCollection.UseVisualStyleBackColor = True
        '
        'grdInvoiceState
        '
        Me.grdInvoiceState.Controls.Add(Me.radInvoiceStateNotReady)
        Me.grdInvoiceState.Controls.Add(Me.radInvoiceStateInCollection)
        Me.grdInvoiceState.Controls.Add(Me.radInvoiceStateSent)
        Me.grdInvoiceState.Controls.Add(Me.radInvoiceStatePaymentReminder)
        Me.grdInvoiceState.Location = New System.Drawing.Point(0, 2)
        Me.grdInvoiceState.Name = "grdInvoiceState"
        Me.grdInvoiceState.Size = New System.Drawing.Size(340, 44)
        Me.grdInvoiceState.TabIndex = 51
        Me.grdInvoiceState.TabStop = False
        Me.grdInvoiceState.Text = "Tila"
        '
        'btnValitseKaikki
        '
        Me.btnValitseKaikki.Location = New System.Drawing.Point(349, 3)
        Me.btnValitseKaikki.Name = "btnValitseKaikki"
        Me.btnValitseKaikki.Size = New System.Drawing.Size(134, 23)
        Me.btnValitseKaikki.TabIndex = 52
        Me.btnValitseKaikki.Text = "Valitse kaikki"
        Me.btnValitseKaikki.UseVisualStyleBackColor = True
        '
        'btnPrintToEmail
        '
        Me.btnPrintToEmail.Location = New System.Drawing.Point(489, 2)
        Me.btnPrintToEmail.Name = "btnPrintToEmail"
        Me.btnPrintToEmail.Size = New System.Drawing.Size(152, 23)
        Me.btnPrintToEmail.TabIndex = 54
        Me.btnPrintToEmail.Text = "Tulosta sähköpostiin"
        Me.btnPrintToEmail.UseVisualStyleBackColor = True
        '
        'btnPoistaValinnat
        '
        Me.btnPoistaValinnat.Location = New System.Drawing.Point(349, 26)
        Me.btnPoistaValinnat.Name = "btnPoistaValinnat"
        Me.btnPoistaValinnat.Size = New System.Drawing.Size(134, 23)
        Me.btnPoistaValinnat.TabIndex = 55
        Me.btnPoistaValinnat.Text = "Poista valinnat"
        Me.btnPoistaValinnat.UseVisualStyleBackColor = True
        '
        'btnPrintEinvoices
        '
        Me.btnPrintEinvoices.Location = New System.Drawing.Point(489, 26)
        Me.btnPrintEinvoices.Name = "btnPrintEinvoices"
        Me.btnPrintEinvoices.Size = New System.Drawing.Size(152, 23)
        Me.btnPrintEinvoices.TabIndex = 56
        Me.btnPrintEinvoices.Text = "Tee verkkolaskuaineistot"
        Me.btnPrintEinvoices.UseVisualStyleBackColor = True
        '
        'fInvoicesToEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(859, 337)
        Me.Controls.Add(Me.btnPrintEinvoices)
        Me.Controls.Add(Me.btnPoistaValinnat)
        Me.Controls.Add(Me.btnPrintToEmail)
        Me.Controls.Add(Me.btnValitseKaikki)
        Me.Controls.Add(Me.grdInvoiceState)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.grdContents)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(875, 200)
        Me.Name = "fInvoicesToEmail"
        Me.Text = "Valitse lähetettävät laskut"
        Me.Controls.SetChildIndex(Me.grdContents, 0)
        Me.Controls.SetChildIndex(Me.Button1, 0)
        Me.Controls.SetChildIndex(Me.grdInvoiceState, 0)
        Me.Controls.SetChildIndex(Me.btnValitseKaikki, 0)
        Me.Controls.SetChildIndex(Me.btnPrintToEmail, 0)
        Me.Controls.SetChildIndex(Me.btnPoistaValinnat, 0)
        Me.Controls.SetChildIndex(Me.btnPrintEinvoices, 0)
        CType(Me.grdContents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grdInvoiceState.ResumeLayout(False)
        Me.grdInvoiceState.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents radInvoiceStateNotReady As System.Windows.Forms.RadioButton
    Friend WithEvents radInvoiceStateSent As System.Windows.Forms.RadioButton
    Friend WithEvents radInvoiceStatePaymentReminder As System.Windows.Forms.RadioButton
    Friend WithEvents radInvoiceStateInCollection As System.Windows.Forms.RadioButton
    Friend WithEvents grdInvoiceState As System.Windows.Forms.GroupBox
    Friend WithEvents btnValitseKaikki As System.Windows.Forms.Button
    Friend WithEvents btnPrintToEmail As System.Windows.Forms.Button
    Friend WithEvents btnPoistaValinnat As System.Windows.Forms.Button
    Friend WithEvents grdContents As System.Windows.Forms.DataGridView
    Friend WithEvents Valittu As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents invoicenumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents invoicedate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents invoiceduedate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents invoicecustomername1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnPrintEinvoices As System.Windows.Forms.Button
End Class
End Namespace

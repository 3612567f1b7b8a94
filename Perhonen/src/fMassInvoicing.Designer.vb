<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fMassInvoicing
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fMassInvoicing))
        Me.Label4 = New System.Windows.Forms.Label()
        Me.comPaymentTerm = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grdInvoiceRows = New System.Windows.Forms.DataGridView()
        Me.Tuotekoodi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Selite = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Veroton = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Verollinen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tili = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.grdCustomers = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblInvoiceRowCount = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblCustomerCount = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkRowsIncludeTaxes = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtInvoiceDate = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dtInvoiceDueDate = New System.Windows.Forms.DateTimePicker()
        Me.txtInvoiceNotes = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnInsertProduct = New System.Windows.Forms.ToolStripButton()
        Me.tsbutClearInvoiceRows = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.btnInsertCustomer = New System.Windows.Forms.ToolStripButton()
        Me.tsbutClearCustomers = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.btnCreateInvoices = New System.Windows.Forms.ToolStripButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grdInvoiceRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.grdCustomers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(5, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Maksuehto"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'comPaymentTerm
        '
        Me.comPaymentTerm.FormattingEnabled = True
        Me.comPaymentTerm.Location = New System.Drawing.Point(71, 23)
        Me.comPaymentTerm.Name = "comPaymentTerm"
        Me.comPaymentTerm.Size = New System.Drawing.Size(142, 21)
        Me.comPaymentTerm.TabIndex = 11
        Me.comPaymentTerm.Tag = "[Customer.PaymentTermNumber]"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 350.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStrip1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStrip2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStrip3, 0, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1063, 468)
        Me.TableLayoutPanel1.TabIndex = 12
        '
        'Panel1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 2)
        Me.Panel1.Controls.Add(Me.grdInvoiceRows)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 291)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1057, 144)
        Me.Panel1.TabIndex = 3
        '
        'grdInvoiceRows
        '
        Me.grdInvoiceRows.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdInvoiceRows.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Tuotekoodi, Me.Selite, Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Veroton, Me.Verollinen, Me.Tili, Me.KP})
        Me.grdInvoiceRows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdInvoiceRows.Location = New System.Drawing.Point(0, 0)
        Me.grdInvoiceRows.Name = "grdInvoiceRows"
        Me.grdInvoiceRows.Size = New System.Drawing.Size(1057, 144)
        Me.grdInvoiceRows.TabIndex = 1
        Me.grdInvoiceRows.Tag = "[invoice.invoicerows]"
        '
        'Tuotekoodi
        '
        Me.Tuotekoodi.DataPropertyName = "ProductCode"
        Me.Tuotekoodi.HeaderText = "Tuotekoodi"
        Me.Tuotekoodi.Name = "Tuotekoodi"
        Me.Tuotekoodi.Width = 75
        '
        'Selite
        '
        Me.Selite.DataPropertyName = "ProductName"
        Me.Selite.HeaderText = "Nimike"
        Me.Selite.Name = "Selite"
        Me.Selite.Width = 150
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.DataPropertyName = "InvoiceRowInfo"
        Me.Column1.HeaderText = "Lisätietoja"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "InvoiceRowAmount"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "N2"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column2.HeaderText = "Kpl"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 50
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "InvoiceRowUnit"
        Me.Column3.HeaderText = "Yks"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 40
        '
        'Column4
        '
        Me.Column4.DataPropertyName = "InvoiceRowPrice"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column4.HeaderText = "à-hinta"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 50
        '
        'Column5
        '
        Me.Column5.DataPropertyName = "InvoiceRowTaxPercentage"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N2"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column5.HeaderText = "Vero%"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 40
        '
        'Column6
        '
        Me.Column6.DataPropertyName = "InvoiceRowTaxSum"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column6.HeaderText = "Vero"
        Me.Column6.Name = "Column6"
        '
        'Veroton
        '
        Me.Veroton.DataPropertyName = "InvoiceRowSumWithoutTax"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.Veroton.DefaultCellStyle = DataGridViewCellStyle5
        Me.Veroton.HeaderText = "Veroton"
        Me.Veroton.Name = "Veroton"
        '
        'Verollinen
        '
        Me.Verollinen.DataPropertyName = "InvoiceRowSumWithTax"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.Verollinen.DefaultCellStyle = DataGridViewCellStyle6
        Me.Verollinen.HeaderText = "Verollinen"
        Me.Verollinen.Name = "Verollinen"
        '
        'Tili
        '
        Me.Tili.DataPropertyName = "InvoiceRowAccount"
        Me.Tili.HeaderText = "Tili"
        Me.Tili.Name = "Tili"
        Me.Tili.Width = 50
        '
        'KP
        '
        Me.KP.DataPropertyName = "InvoiceRowCostCenter"
        Me.KP.HeaderText = "KP"
        Me.KP.Name = "KP"
        Me.KP.Width = 50
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.grdCustomers)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 33)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(707, 222)
        Me.Panel2.TabIndex = 1
        '
        'grdCustomers
        '
        Me.grdCustomers.AllowUserToAddRows = False
        Me.grdCustomers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCustomers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3})
        Me.grdCustomers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCustomers.Location = New System.Drawing.Point(0, 0)
        Me.grdCustomers.Name = "grdCustomers"
        Me.grdCustomers.Size = New System.Drawing.Size(707, 222)
        Me.grdCustomers.TabIndex = 2
        Me.grdCustomers.Tag = ""
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "CustomerNumber"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Numero"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 75
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "CustomerName1"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Nimi"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 150
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "CustomerAddress1"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Osoite"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblInvoiceRowCount)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.lblCustomerCount)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.chkRowsIncludeTaxes)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.dtInvoiceDate)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.dtInvoiceDueDate)
        Me.Panel3.Controls.Add(Me.txtInvoiceNotes)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.comPaymentTerm)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(716, 33)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(344, 222)
        Me.Panel3.TabIndex = 2
        '
        'lblInvoiceRowCount
        '
        Me.lblInvoiceRowCount.AutoSize = True
        Me.lblInvoiceRowCount.Location = New System.Drawing.Point(200, 199)
        Me.lblInvoiceRowCount.Name = "lblInvoiceRowCount"
        Me.lblInvoiceRowCount.Size = New System.Drawing.Size(13, 13)
        Me.lblInvoiceRowCount.TabIndex = 70
        Me.lblInvoiceRowCount.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(154, 199)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 69
        Me.Label6.Text = "Rivejä:"
        '
        'lblCustomerCount
        '
        Me.lblCustomerCount.AutoSize = True
        Me.lblCustomerCount.Location = New System.Drawing.Point(70, 199)
        Me.lblCustomerCount.Name = "lblCustomerCount"
        Me.lblCustomerCount.Size = New System.Drawing.Size(13, 13)
        Me.lblCustomerCount.TabIndex = 68
        Me.lblCustomerCount.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 199)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 67
        Me.Label1.Text = "Asiakkaita:"
        '
        'chkRowsIncludeTaxes
        '
        Me.chkRowsIncludeTaxes.AutoSize = True
        Me.chkRowsIncludeTaxes.Location = New System.Drawing.Point(177, 48)
        Me.chkRowsIncludeTaxes.Name = "chkRowsIncludeTaxes"
        Me.chkRowsIncludeTaxes.Size = New System.Drawing.Size(126, 17)
        Me.chkRowsIncludeTaxes.TabIndex = 66
        Me.chkRowsIncludeTaxes.Tag = "[invoice.PricesIncludeTax]"
        Me.chkRowsIncludeTaxes.Text = "à-hinta sisältää veron"
        Me.chkRowsIncludeTaxes.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(37, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Pvm"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dtInvoiceDate
        '
        Me.dtInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtInvoiceDate.Location = New System.Drawing.Point(71, 3)
        Me.dtInvoiceDate.Name = "dtInvoiceDate"
        Me.dtInvoiceDate.Size = New System.Drawing.Size(100, 20)
        Me.dtInvoiceDate.TabIndex = 17
        Me.dtInvoiceDate.Tag = "[invoice.InvoiceDate]"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(16, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Eräpäivä"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dtInvoiceDueDate
        '
        Me.dtInvoiceDueDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtInvoiceDueDate.Location = New System.Drawing.Point(71, 45)
        Me.dtInvoiceDueDate.Name = "dtInvoiceDueDate"
        Me.dtInvoiceDueDate.Size = New System.Drawing.Size(100, 20)
        Me.dtInvoiceDueDate.TabIndex = 15
        Me.dtInvoiceDueDate.Tag = "[invoice.InvoiceDueDate]"
        '
        'txtInvoiceNotes
        '
        Me.txtInvoiceNotes.Location = New System.Drawing.Point(3, 86)
        Me.txtInvoiceNotes.Multiline = True
        Me.txtInvoiceNotes.Name = "txtInvoiceNotes"
        Me.txtInvoiceNotes.Size = New System.Drawing.Size(338, 102)
        Me.txtInvoiceNotes.TabIndex = 13
        Me.txtInvoiceNotes.Tag = "[invoice.InvoiceNotes]"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(3, 70)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(52, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Lisätiedot"
        '
        'ToolStrip1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.ToolStrip1, 2)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnInsertProduct, Me.tsbutClearInvoiceRows})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 258)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1063, 25)
        Me.ToolStrip1.TabIndex = 4
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnInsertProduct
        '
        Me.btnInsertProduct.Image = CType(resources.GetObject("btnInsertProduct.Image"), System.Drawing.Image)
        Me.btnInsertProduct.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInsertProduct.Name = "btnInsertProduct"
        Me.btnInsertProduct.Size = New System.Drawing.Size(84, 22)
        Me.btnInsertProduct.Text = "Lisää tuote"
        '
        'tsbutClearInvoiceRows
        '
        Me.tsbutClearInvoiceRows.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbutClearInvoiceRows.Image = CType(resources.GetObject("tsbutClearInvoiceRows.Image"), System.Drawing.Image)
        Me.tsbutClearInvoiceRows.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbutClearInvoiceRows.Name = "tsbutClearInvoiceRows"
        Me.tsbutClearInvoiceRows.Size = New System.Drawing.Size(126, 22)
        Me.tsbutClearInvoiceRows.Text = "Tyhjennä tuotevalinta"
        '
        'ToolStrip2
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.ToolStrip2, 2)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.btnInsertCustomer, Me.tsbutClearCustomers})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(1063, 25)
        Me.ToolStrip2.TabIndex = 5
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripButton1.Text = "Lisää jäsen"
        '
        'btnInsertCustomer
        '
        Me.btnInsertCustomer.Image = CType(resources.GetObject("btnInsertCustomer.Image"), System.Drawing.Image)
        Me.btnInsertCustomer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInsertCustomer.Name = "btnInsertCustomer"
        Me.btnInsertCustomer.Size = New System.Drawing.Size(93, 22)
        Me.btnInsertCustomer.Text = "Lisää asiakas"
        '
        'tsbutClearCustomers
        '
        Me.tsbutClearCustomers.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbutClearCustomers.Image = CType(resources.GetObject("tsbutClearCustomers.Image"), System.Drawing.Image)
        Me.tsbutClearCustomers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbutClearCustomers.Name = "tsbutClearCustomers"
        Me.tsbutClearCustomers.Size = New System.Drawing.Size(135, 22)
        Me.tsbutClearCustomers.Text = "Tyhjennä asiakasvalinta"
        '
        'ToolStrip3
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.ToolStrip3, 2)
        Me.ToolStrip3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCreateInvoices})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 438)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(1063, 30)
        Me.ToolStrip3.TabIndex = 6
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'btnCreateInvoices
        '
        Me.btnCreateInvoices.Image = CType(resources.GetObject("btnCreateInvoices.Image"), System.Drawing.Image)
        Me.btnCreateInvoices.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCreateInvoices.Name = "btnCreateInvoices"
        Me.btnCreateInvoices.Size = New System.Drawing.Size(115, 27)
        Me.btnCreateInvoices.Text = "Muodosta laskut"
        '
        'fMassInvoicing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1063, 468)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fMassInvoicing"
        Me.Text = "Massalaskutus"
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.grdInvoiceRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.grdCustomers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents comPaymentTerm As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grdInvoiceRows As System.Windows.Forms.DataGridView
    Friend WithEvents Tuotekoodi As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Selite As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Veroton As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Verollinen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tili As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnInsertProduct As System.Windows.Forms.ToolStripButton
    Friend WithEvents grdCustomers As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInsertCustomer As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnCreateInvoices As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtInvoiceNotes As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents dtInvoiceDueDate As DateTimePicker
    Friend WithEvents Label2 As Label
    Friend WithEvents dtInvoiceDate As DateTimePicker
    Friend WithEvents chkRowsIncludeTaxes As CheckBox
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents Label1 As Label
    Friend WithEvents lblCustomerCount As Label
    Friend WithEvents lblInvoiceRowCount As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents tsbutClearCustomers As ToolStripButton
    Friend WithEvents tsbutClearInvoiceRows As ToolStripButton
End Class

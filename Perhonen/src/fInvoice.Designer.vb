Partial Class fInvoice
    Inherits Base.fBaseMainForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fInvoice))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.OhjelmaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeInvoiceNumber = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImportInvoicePayments = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPaymentRegistration = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuElectronicInvoice = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMultipleElectronicInvoices = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintInvoice = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintReceipt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintMemberInvoice = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintPaymentReminder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintInvoicesToEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrintInvoiceDiary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintPayments = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintOpenInvoices = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrintReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrintCollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPayments = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApixElaskutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuApixRegistration = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaskujenLähetysToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMassInvoicing = New System.Windows.Forms.ToolStripMenuItem()
        Me.LähetäVerkkolaskujaApixToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaskujenTuontitestiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtInvoiceReference = New System.Windows.Forms.TextBox()
        Me.dtInvoiceDueDate = New System.Windows.Forms.DateTimePicker()
        Me.dtInvoiceDate = New System.Windows.Forms.DateTimePicker()
        Me.txtInvoiceOurReference = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.btnEInvoiceInformation = New System.Windows.Forms.Button()
        Me.txtInvoiceSumTax = New System.Windows.Forms.TextBox()
        Me.txtInvoiceSumWithTaxes = New System.Windows.Forms.TextBox()
        Me.txtInvoiceSumWithoutTaxes = New System.Windows.Forms.TextBox()
        Me.txtInvoiceSumOpen = New System.Windows.Forms.TextBox()
        Me.txtInvoicePaymentSum = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lnkInvoiceNote = New System.Windows.Forms.LinkLabel()
        Me.chkInvoiceStateInCollection = New System.Windows.Forms.CheckBox()
        Me.chkInvoiceStatePaymentReminder = New System.Windows.Forms.CheckBox()
        Me.chkInvoiceStateSent = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkInvoiceStateNotReady = New System.Windows.Forms.CheckBox()
        Me.btnAddCustomer = New System.Windows.Forms.Button()
        Me.comSeller = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtInvoiceCustomerNumber = New System.Windows.Forms.TextBox()
        Me.txtInvoiceCustomerAddress2 = New System.Windows.Forms.TextBox()
        Me.txtInvoiceNotes = New System.Windows.Forms.TextBox()
        Me.txtInvoiceCustomerAddress1 = New System.Windows.Forms.TextBox()
        Me.btnInvoiceCustomer = New System.Windows.Forms.Button()
        Me.txtInvoiceCustomerName2 = New System.Windows.Forms.TextBox()
        Me.txtInvoiceCustomerName1 = New System.Windows.Forms.TextBox()
        Me.comPaymentTerm = New System.Windows.Forms.ComboBox()
        Me.txtInvoiceYourReference = New System.Windows.Forms.TextBox()
        Me.comInvoiceMethod = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlDelivery = New System.Windows.Forms.Panel()
        Me.txtDeliveryCustomerName1 = New System.Windows.Forms.TextBox()
        Me.txtDeliveryCustomerNumber = New System.Windows.Forms.TextBox()
        Me.txtDeliveryCustomerName2 = New System.Windows.Forms.TextBox()
        Me.txtDeliveryCustomerAddress1 = New System.Windows.Forms.TextBox()
        Me.txtDeliveryCustomerAddress2 = New System.Windows.Forms.TextBox()
        Me.btnDeliveryCustomer = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.comDeliveryMethod = New System.Windows.Forms.ComboBox()
        Me.comDeliveryTerm = New System.Windows.Forms.ComboBox()
        Me.pnlOrder = New System.Windows.Forms.Panel()
        Me.btnOrderCustomer = New System.Windows.Forms.Button()
        Me.txtOrderCustomerName1 = New System.Windows.Forms.TextBox()
        Me.txtOrderCustomerNumber = New System.Windows.Forms.TextBox()
        Me.txtOrderCustomerName2 = New System.Windows.Forms.TextBox()
        Me.txtOrderCustomerAddress1 = New System.Windows.Forms.TextBox()
        Me.txtOrderCustomerAddress2 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblInvoiceTaxSum = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.popStatus = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HaeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeskeneräisetKESKENToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TulostetutTULOSTETTUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SuoritetutSUORITETTUToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnPrintReceipt = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.lblNumber = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnInsertProduct = New System.Windows.Forms.ToolStripButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.grdRows = New ControlLib.DataGridViewKP()
        Me.Tuotekoodi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nimike = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.pnlInvoiceSums = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkRowsIncludeTaxes = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.txtInvoiceSumTaxi = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.MenuStrip.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlDelivery.SuspendLayout()
        Me.pnlOrder.SuspendLayout()
        Me.popStatus.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.grdRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInvoiceSums.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OhjelmaToolStripMenuItem, Me.mnuFunctions, Me.mnuPrint, Me.mnuShow, Me.ApixElaskutToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1086, 24)
        Me.MenuStrip.TabIndex = 4
        Me.MenuStrip.Text = "MenuStrip2"
        '
        'OhjelmaToolStripMenuItem
        '
        Me.OhjelmaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClose})
        Me.OhjelmaToolStripMenuItem.Image = CType(resources.GetObject("OhjelmaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OhjelmaToolStripMenuItem.Name = "OhjelmaToolStripMenuItem"
        Me.OhjelmaToolStripMenuItem.Size = New System.Drawing.Size(80, 20)
        Me.OhjelmaToolStripMenuItem.Text = "Ohjelma"
        '
        'mnuClose
        '
        Me.mnuClose.Image = CType(resources.GetObject("mnuClose.Image"), System.Drawing.Image)
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(152, 22)
        Me.mnuClose.Text = "Sulje"
        '
        'mnuFunctions
        '
        Me.mnuFunctions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuChangeInvoiceNumber, Me.ToolStripSeparator8, Me.mnuImportInvoicePayments, Me.mnuPaymentRegistration, Me.ToolStripSeparator6, Me.mnuElectronicInvoice, Me.mnuMultipleElectronicInvoices, Me.mnuMassInvoicing})
        Me.mnuFunctions.Image = CType(resources.GetObject("mnuFunctions.Image"), System.Drawing.Image)
        Me.mnuFunctions.Name = "mnuFunctions"
        Me.mnuFunctions.Size = New System.Drawing.Size(91, 20)
        Me.mnuFunctions.Text = "Toiminnot"
        '
        'mnuChangeInvoiceNumber
        '
        Me.mnuChangeInvoiceNumber.Image = CType(resources.GetObject("mnuChangeInvoiceNumber.Image"), System.Drawing.Image)
        Me.mnuChangeInvoiceNumber.Name = "mnuChangeInvoiceNumber"
        Me.mnuChangeInvoiceNumber.Size = New System.Drawing.Size(255, 22)
        Me.mnuChangeInvoiceNumber.Text = "Vaihda laskunumero..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(252, 6)
        '
        'mnuImportInvoicePayments
        '
        Me.mnuImportInvoicePayments.Image = CType(resources.GetObject("mnuImportInvoicePayments.Image"), System.Drawing.Image)
        Me.mnuImportInvoicePayments.Name = "mnuImportInvoicePayments"
        Me.mnuImportInvoicePayments.Size = New System.Drawing.Size(255, 22)
        Me.mnuImportInvoicePayments.Text = "Maksuviiteaineistojen sisäänluku..."
        '
        'mnuPaymentRegistration
        '
        Me.mnuPaymentRegistration.Image = CType(resources.GetObject("mnuPaymentRegistration.Image"), System.Drawing.Image)
        Me.mnuPaymentRegistration.Name = "mnuPaymentRegistration"
        Me.mnuPaymentRegistration.Size = New System.Drawing.Size(255, 22)
        Me.mnuPaymentRegistration.Text = "Laskusuoritusten kirjaus..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(252, 6)
        Me.ToolStripSeparator6.Visible = False
        '
        'mnuElectronicInvoice
        '
        Me.mnuElectronicInvoice.Image = CType(resources.GetObject("mnuElectronicInvoice.Image"), System.Drawing.Image)
        Me.mnuElectronicInvoice.Name = "mnuElectronicInvoice"
        Me.mnuElectronicInvoice.Size = New System.Drawing.Size(255, 22)
        Me.mnuElectronicInvoice.Text = "Muodosta verkkolasku..."
        '
        'mnuMultipleElectronicInvoices
        '
        Me.mnuMultipleElectronicInvoices.Image = CType(resources.GetObject("mnuMultipleElectronicInvoices.Image"), System.Drawing.Image)
        Me.mnuMultipleElectronicInvoices.Name = "mnuMultipleElectronicInvoices"
        Me.mnuMultipleElectronicInvoices.Size = New System.Drawing.Size(255, 22)
        Me.mnuMultipleElectronicInvoices.Text = "Muodosta useita verkkolaskuja..."
        '
        'mnuPrint
        '
        Me.mnuPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintInvoice, Me.mnuPrintReceipt, Me.mnuPrintMemberInvoice, Me.mnuPrintPaymentReminder, Me.mnuPrintInvoicesToEmail, Me.ToolStripSeparator2, Me.mnuPrintInvoiceDiary, Me.mnuPrintPayments, Me.mnuPrintOpenInvoices, Me.ToolStripSeparator10, Me.mnuPrintReport, Me.ToolStripSeparator1, Me.mnuPrintCollection})
        Me.mnuPrint.Image = CType(resources.GetObject("mnuPrint.Image"), System.Drawing.Image)
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(74, 20)
        Me.mnuPrint.Text = "Tulosta"
        '
        'mnuPrintInvoice
        '
        Me.mnuPrintInvoice.Image = CType(resources.GetObject("mnuPrintInvoice.Image"), System.Drawing.Image)
        Me.mnuPrintInvoice.Name = "mnuPrintInvoice"
        Me.mnuPrintInvoice.Size = New System.Drawing.Size(237, 22)
        Me.mnuPrintInvoice.Text = "Lasku..."
        '
        'mnuPrintReceipt
        '
        Me.mnuPrintReceipt.Image = CType(resources.GetObject("mnuPrintReceipt.Image"), System.Drawing.Image)
        Me.mnuPrintReceipt.Name = "mnuPrintReceipt"
        Me.mnuPrintReceipt.Size = New System.Drawing.Size(237, 22)
        Me.mnuPrintReceipt.Text = "Käteiskuitti..."
        '
        'mnuPrintMemberInvoice
        '
        Me.mnuPrintMemberInvoice.Image = CType(resources.GetObject("mnuPrintMemberInvoice.Image"), System.Drawing.Image)
        Me.mnuPrintMemberInvoice.Name = "mnuPrintMemberInvoice"
        Me.mnuPrintMemberInvoice.Size = New System.Drawing.Size(237, 22)
        Me.mnuPrintMemberInvoice.Text = "Jäsenlasku..."
        '
        'mnuPrintPaymentReminder
        '
        Me.mnuPrintPaymentReminder.Image = CType(resources.GetObject("mnuPrintPaymentReminder.Image"), System.Drawing.Image)
        Me.mnuPrintPaymentReminder.Name = "mnuPrintPaymentReminder"
        Me.mnuPrintPaymentReminder.Size = New System.Drawing.Size(237, 22)
        Me.mnuPrintPaymentReminder.Text = "Maksukehotus..."
        '
        'mnuPrintInvoicesToEmail
        '
        Me.mnuPrintInvoicesToEmail.Image = CType(resources.GetObject("mnuPrintInvoicesToEmail.Image"), System.Drawing.Image)
        Me.mnuPrintInvoicesToEmail.Name = "mnuPrintInvoicesToEmail"
        Me.mnuPrintInvoicesToEmail.Size = New System.Drawing.Size(237, 22)
        Me.mnuPrintInvoicesToEmail.Text = "Useita laskuja sähköposteihin..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(234, 6)
        '
        'mnuPrintInvoiceDiary
        '
        Me.mnuPrintInvoiceDiary.Image = CType(resources.GetObject("mnuPrintInvoiceDiary.Image"), System.Drawing.Image)
        Me.mnuPrintInvoiceDiary.Name = "mnuPrintInvoiceDiary"
        Me.mnuPrintInvoiceDiary.Size = New System.Drawing.Size(237, 22)
        Me.mnuPrintInvoiceDiary.Text = "Laskupäiväkirja..."
        '
        'mnuPrintPayments
        '
        Me.mnuPrintPayments.Image = CType(resources.GetObject("mnuPrintPayments.Image"), System.Drawing.Image)
        Me.mnuPrintPayments.Name = "mnuPrintPayments"
        Me.mnuPrintPayments.Size = New System.Drawing.Size(237, 22)
        Me.mnuPrintPayments.Text = "Laskujen suorituspäiväkirja..."
        '
        'mnuPrintOpenInvoices
        '
        Me.mnuPrintOpenInvoices.Image = CType(resources.GetObject("mnuPrintOpenInvoices.Image"), System.Drawing.Image)
        Me.mnuPrintOpenInvoices.Name = "mnuPrintOpenInvoices"
        Me.mnuPrintOpenInvoices.Size = New System.Drawing.Size(237, 22)
        Me.mnuPrintOpenInvoices.Text = "Avoimet laskut..."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(234, 6)
        '
        'mnuPrintReport
        '
        Me.mnuPrintReport.Image = CType(resources.GetObject("mnuPrintReport.Image"), System.Drawing.Image)
        Me.mnuPrintReport.Name = "mnuPrintReport"
        Me.mnuPrintReport.Size = New System.Drawing.Size(237, 22)
        Me.mnuPrintReport.Text = "Omat raportit..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(234, 6)
        '
        'mnuPrintCollection
        '
        Me.mnuPrintCollection.Image = CType(resources.GetObject("mnuPrintCollection.Image"), System.Drawing.Image)
        Me.mnuPrintCollection.Name = "mnuPrintCollection"
        Me.mnuPrintCollection.Size = New System.Drawing.Size(237, 22)
        Me.mnuPrintCollection.Text = "Perintä..."
        '
        'mnuShow
        '
        Me.mnuShow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPayments})
        Me.mnuShow.Image = CType(resources.GetObject("mnuShow.Image"), System.Drawing.Image)
        Me.mnuShow.Name = "mnuShow"
        Me.mnuShow.Size = New System.Drawing.Size(66, 20)
        Me.mnuShow.Text = "Näytä"
        '
        'mnuPayments
        '
        Me.mnuPayments.Image = CType(resources.GetObject("mnuPayments.Image"), System.Drawing.Image)
        Me.mnuPayments.Name = "mnuPayments"
        Me.mnuPayments.Size = New System.Drawing.Size(181, 22)
        Me.mnuPayments.Text = "Laskun suoritukset..."
        '
        'ApixElaskutToolStripMenuItem
        '
        Me.ApixElaskutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuApixRegistration, Me.LaskujenLähetysToolStripMenuItem})
        Me.ApixElaskutToolStripMenuItem.Name = "ApixElaskutToolStripMenuItem"
        Me.ApixElaskutToolStripMenuItem.Size = New System.Drawing.Size(87, 20)
        Me.ApixElaskutToolStripMenuItem.Text = "Apix e-laskut"
        Me.ApixElaskutToolStripMenuItem.Visible = False
        '
        'mnuApixRegistration
        '
        Me.mnuApixRegistration.Name = "mnuApixRegistration"
        Me.mnuApixRegistration.Size = New System.Drawing.Size(169, 22)
        Me.mnuApixRegistration.Text = "Rekisteröinti..."
        '
        'LaskujenLähetysToolStripMenuItem
        '
        Me.LaskujenLähetysToolStripMenuItem.Name = "LaskujenLähetysToolStripMenuItem"
        Me.LaskujenLähetysToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.LaskujenLähetysToolStripMenuItem.Text = "Laskujen lähetys..."
        '
        'mnuMassInvoicing
        '
        Me.mnuMassInvoicing.Image = CType(resources.GetObject("mnuMassInvoicing.Image"), System.Drawing.Image)
        Me.mnuMassInvoicing.Name = "mnuMassInvoicing"
        Me.mnuMassInvoicing.Size = New System.Drawing.Size(255, 22)
        Me.mnuMassInvoicing.Text = "Massalaskutus..."
        '
        'LähetäVerkkolaskujaApixToolStripMenuItem
        '
        Me.LähetäVerkkolaskujaApixToolStripMenuItem.Name = "LähetäVerkkolaskujaApixToolStripMenuItem"
        Me.LähetäVerkkolaskujaApixToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.LähetäVerkkolaskujaApixToolStripMenuItem.Text = "Lähetä verkkolaskuja (Apix)..."
        Me.LähetäVerkkolaskujaApixToolStripMenuItem.Visible = False
        '
        'LaskujenTuontitestiToolStripMenuItem
        '
        Me.LaskujenTuontitestiToolStripMenuItem.Name = "LaskujenTuontitestiToolStripMenuItem"
        Me.LaskujenTuontitestiToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.LaskujenTuontitestiToolStripMenuItem.Text = "Laskujen tuontitesti..."
        Me.LaskujenTuontitestiToolStripMenuItem.Visible = False
        '
        'ToolTip
        '
        Me.ToolTip.IsBalloon = True
        '
        'txtInvoiceReference
        '
        Me.txtInvoiceReference.Location = New System.Drawing.Point(251, 6)
        Me.txtInvoiceReference.Name = "txtInvoiceReference"
        Me.txtInvoiceReference.Size = New System.Drawing.Size(146, 20)
        Me.txtInvoiceReference.TabIndex = 2
        Me.txtInvoiceReference.TabStop = False
        Me.txtInvoiceReference.Tag = "[invoice.InvoiceReference] [readonly]"
        Me.ToolTip.SetToolTip(Me.txtInvoiceReference, "Laskun viitenumero")
        '
        'dtInvoiceDueDate
        '
        Me.dtInvoiceDueDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtInvoiceDueDate.Location = New System.Drawing.Point(624, 16)
        Me.dtInvoiceDueDate.Name = "dtInvoiceDueDate"
        Me.dtInvoiceDueDate.Size = New System.Drawing.Size(100, 20)
        Me.dtInvoiceDueDate.TabIndex = 8
        Me.dtInvoiceDueDate.Tag = "[invoice.InvoiceDueDate]"
        Me.ToolTip.SetToolTip(Me.dtInvoiceDueDate, "Laskun eräpäivä")
        '
        'dtInvoiceDate
        '
        Me.dtInvoiceDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtInvoiceDate.Location = New System.Drawing.Point(251, 16)
        Me.dtInvoiceDate.Name = "dtInvoiceDate"
        Me.dtInvoiceDate.Size = New System.Drawing.Size(100, 20)
        Me.dtInvoiceDate.TabIndex = 6
        Me.dtInvoiceDate.Tag = "[invoice.InvoiceDate]"
        Me.ToolTip.SetToolTip(Me.dtInvoiceDate, "Laskun päivämäärä")
        '
        'txtInvoiceOurReference
        '
        Me.txtInvoiceOurReference.Location = New System.Drawing.Point(251, 59)
        Me.txtInvoiceOurReference.Name = "txtInvoiceOurReference"
        Me.txtInvoiceOurReference.Size = New System.Drawing.Size(209, 20)
        Me.txtInvoiceOurReference.TabIndex = 9
        Me.txtInvoiceOurReference.Tag = "[invoice.InvoiceOurReference]"
        Me.ToolTip.SetToolTip(Me.txtInvoiceOurReference, "Meidän viitteemme asiakkaalle")
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(471, 6)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(146, 20)
        Me.TextBox3.TabIndex = 6
        Me.TextBox3.TabStop = False
        Me.TextBox3.Tag = "[invoice.InvoiceReferenceV5] [readonly]"
        Me.ToolTip.SetToolTip(Me.TextBox3, "Laskun viitenumero")
        '
        'btnEInvoiceInformation
        '
        Me.btnEInvoiceInformation.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnEInvoiceInformation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnEInvoiceInformation.Image = CType(resources.GetObject("btnEInvoiceInformation.Image"), System.Drawing.Image)
        Me.btnEInvoiceInformation.Location = New System.Drawing.Point(118, 12)
        Me.btnEInvoiceInformation.Name = "btnEInvoiceInformation"
        Me.btnEInvoiceInformation.Size = New System.Drawing.Size(27, 24)
        Me.btnEInvoiceInformation.TabIndex = 38
        Me.btnEInvoiceInformation.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnEInvoiceInformation, "Verkkolaskuasetukset")
        Me.btnEInvoiceInformation.UseVisualStyleBackColor = False
        '
        'txtInvoiceSumTax
        '
        Me.txtInvoiceSumTax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInvoiceSumTax.Location = New System.Drawing.Point(688, 2)
        Me.txtInvoiceSumTax.Name = "txtInvoiceSumTax"
        Me.txtInvoiceSumTax.ReadOnly = True
        Me.txtInvoiceSumTax.Size = New System.Drawing.Size(70, 20)
        Me.txtInvoiceSumTax.TabIndex = 59
        Me.txtInvoiceSumTax.TabStop = False
        Me.txtInvoiceSumTax.Tag = "[invoice.InvoiceSumTax]  [readonly]"
        Me.txtInvoiceSumTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.txtInvoiceSumTax, "Veron osuus summasta")
        '
        'txtInvoiceSumWithTaxes
        '
        Me.txtInvoiceSumWithTaxes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInvoiceSumWithTaxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvoiceSumWithTaxes.Location = New System.Drawing.Point(989, 2)
        Me.txtInvoiceSumWithTaxes.Name = "txtInvoiceSumWithTaxes"
        Me.txtInvoiceSumWithTaxes.ReadOnly = True
        Me.txtInvoiceSumWithTaxes.Size = New System.Drawing.Size(87, 20)
        Me.txtInvoiceSumWithTaxes.TabIndex = 57
        Me.txtInvoiceSumWithTaxes.TabStop = False
        Me.txtInvoiceSumWithTaxes.Tag = "[invoice.InvoiceSumWithTaxes]  [readonly]"
        Me.txtInvoiceSumWithTaxes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.txtInvoiceSumWithTaxes, "Verollinen summa")
        '
        'txtInvoiceSumWithoutTaxes
        '
        Me.txtInvoiceSumWithoutTaxes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInvoiceSumWithoutTaxes.Location = New System.Drawing.Point(540, 2)
        Me.txtInvoiceSumWithoutTaxes.Name = "txtInvoiceSumWithoutTaxes"
        Me.txtInvoiceSumWithoutTaxes.ReadOnly = True
        Me.txtInvoiceSumWithoutTaxes.Size = New System.Drawing.Size(70, 20)
        Me.txtInvoiceSumWithoutTaxes.TabIndex = 55
        Me.txtInvoiceSumWithoutTaxes.TabStop = False
        Me.txtInvoiceSumWithoutTaxes.Tag = "[invoice.InvoiceSumWithoutTaxes]  [readonly]"
        Me.txtInvoiceSumWithoutTaxes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.txtInvoiceSumWithoutTaxes, "Veroton summa")
        '
        'txtInvoiceSumOpen
        '
        Me.txtInvoiceSumOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInvoiceSumOpen.Location = New System.Drawing.Point(236, 2)
        Me.txtInvoiceSumOpen.Name = "txtInvoiceSumOpen"
        Me.txtInvoiceSumOpen.ReadOnly = True
        Me.txtInvoiceSumOpen.Size = New System.Drawing.Size(70, 20)
        Me.txtInvoiceSumOpen.TabIndex = 64
        Me.txtInvoiceSumOpen.TabStop = False
        Me.txtInvoiceSumOpen.Tag = "[invoice.InvoiceSumOpen] [readonly]"
        Me.txtInvoiceSumOpen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.txtInvoiceSumOpen, "Avoinna (suorittamatta) oleva laskun summa")
        '
        'txtInvoicePaymentSum
        '
        Me.txtInvoicePaymentSum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInvoicePaymentSum.Location = New System.Drawing.Point(378, 2)
        Me.txtInvoicePaymentSum.Name = "txtInvoicePaymentSum"
        Me.txtInvoicePaymentSum.ReadOnly = True
        Me.txtInvoicePaymentSum.Size = New System.Drawing.Size(70, 20)
        Me.txtInvoicePaymentSum.TabIndex = 62
        Me.txtInvoicePaymentSum.TabStop = False
        Me.txtInvoicePaymentSum.Tag = "[invoice.InvoicePaymentSum] [readonly]"
        Me.txtInvoicePaymentSum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.txtInvoicePaymentSum, "Laskun suoritukset yhteensä")
        '
        'TextBox4
        '
        Me.TextBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox4.Location = New System.Drawing.Point(818, 2)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(70, 20)
        Me.TextBox4.TabIndex = 67
        Me.TextBox4.TabStop = False
        Me.TextBox4.Tag = "[invoice.InvoiceRounding]"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.TextBox4, "Veron osuus summasta")
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 175.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 377.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.pnlDelivery, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.pnlOrder, 3, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 63)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 165.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1086, 165)
        Me.TableLayoutPanel2.TabIndex = 57
        Me.TableLayoutPanel2.Tag = "#SAVE#"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lnkInvoiceNote)
        Me.Panel1.Controls.Add(Me.chkInvoiceStateInCollection)
        Me.Panel1.Controls.Add(Me.chkInvoiceStatePaymentReminder)
        Me.Panel1.Controls.Add(Me.chkInvoiceStateSent)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.chkInvoiceStateNotReady)
        Me.Panel1.Controls.Add(Me.btnAddCustomer)
        Me.Panel1.Controls.Add(Me.btnEInvoiceInformation)
        Me.Panel1.Controls.Add(Me.comSeller)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtInvoiceCustomerNumber)
        Me.Panel1.Controls.Add(Me.txtInvoiceCustomerAddress2)
        Me.Panel1.Controls.Add(Me.txtInvoiceNotes)
        Me.Panel1.Controls.Add(Me.txtInvoiceCustomerAddress1)
        Me.Panel1.Controls.Add(Me.btnInvoiceCustomer)
        Me.Panel1.Controls.Add(Me.txtInvoiceCustomerName2)
        Me.Panel1.Controls.Add(Me.txtInvoiceCustomerName1)
        Me.Panel1.Controls.Add(Me.comPaymentTerm)
        Me.Panel1.Controls.Add(Me.txtInvoiceYourReference)
        Me.Panel1.Controls.Add(Me.comInvoiceMethod)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtInvoiceOurReference)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.dtInvoiceDate)
        Me.Panel1.Controls.Add(Me.dtInvoiceDueDate)
        Me.Panel1.Location = New System.Drawing.Point(3, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(729, 162)
        Me.Panel1.TabIndex = 57
        '
        'lnkInvoiceNote
        '
        Me.lnkInvoiceNote.AutoSize = True
        Me.lnkInvoiceNote.Location = New System.Drawing.Point(193, 83)
        Me.lnkInvoiceNote.Name = "lnkInvoiceNote"
        Me.lnkInvoiceNote.Size = New System.Drawing.Size(52, 13)
        Me.lnkInvoiceNote.TabIndex = 45
        Me.lnkInvoiceNote.TabStop = True
        Me.lnkInvoiceNote.Text = "Lisätiedot"
        '
        'chkInvoiceStateInCollection
        '
        Me.chkInvoiceStateInCollection.AutoSize = True
        Me.chkInvoiceStateInCollection.Location = New System.Drawing.Point(499, 135)
        Me.chkInvoiceStateInCollection.Name = "chkInvoiceStateInCollection"
        Me.chkInvoiceStateInCollection.Size = New System.Drawing.Size(78, 17)
        Me.chkInvoiceStateInCollection.TabIndex = 44
        Me.chkInvoiceStateInCollection.Tag = "[invoice.InvoiceStateInCollection]"
        Me.chkInvoiceStateInCollection.Text = "Perinnässä"
        Me.chkInvoiceStateInCollection.UseVisualStyleBackColor = True
        '
        'chkInvoiceStatePaymentReminder
        '
        Me.chkInvoiceStatePaymentReminder.AutoSize = True
        Me.chkInvoiceStatePaymentReminder.Location = New System.Drawing.Point(395, 135)
        Me.chkInvoiceStatePaymentReminder.Name = "chkInvoiceStatePaymentReminder"
        Me.chkInvoiceStatePaymentReminder.Size = New System.Drawing.Size(98, 17)
        Me.chkInvoiceStatePaymentReminder.TabIndex = 43
        Me.chkInvoiceStatePaymentReminder.Tag = "[invoice.InvoiceStatePaymentReminder]"
        Me.chkInvoiceStatePaymentReminder.Text = "Maksukehoitus"
        Me.chkInvoiceStatePaymentReminder.UseVisualStyleBackColor = True
        '
        'chkInvoiceStateSent
        '
        Me.chkInvoiceStateSent.AutoSize = True
        Me.chkInvoiceStateSent.Location = New System.Drawing.Point(319, 135)
        Me.chkInvoiceStateSent.Name = "chkInvoiceStateSent"
        Me.chkInvoiceStateSent.Size = New System.Drawing.Size(70, 17)
        Me.chkInvoiceStateSent.TabIndex = 42
        Me.chkInvoiceStateSent.Tag = "[invoice.InvoiceStateSent]"
        Me.chkInvoiceStateSent.Text = "Lähetetty"
        Me.chkInvoiceStateSent.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(221, 136)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 13)
        Me.Label11.TabIndex = 41
        Me.Label11.Text = "Tila"
        '
        'chkInvoiceStateNotReady
        '
        Me.chkInvoiceStateNotReady.AutoSize = True
        Me.chkInvoiceStateNotReady.Location = New System.Drawing.Point(251, 135)
        Me.chkInvoiceStateNotReady.Name = "chkInvoiceStateNotReady"
        Me.chkInvoiceStateNotReady.Size = New System.Drawing.Size(62, 17)
        Me.chkInvoiceStateNotReady.TabIndex = 40
        Me.chkInvoiceStateNotReady.Tag = "[invoice.InvoiceStateNotReady]"
        Me.chkInvoiceStateNotReady.Text = "Kesken"
        Me.chkInvoiceStateNotReady.UseVisualStyleBackColor = True
        '
        'btnAddCustomer
        '
        Me.btnAddCustomer.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAddCustomer.Image = CType(resources.GetObject("btnAddCustomer.Image"), System.Drawing.Image)
        Me.btnAddCustomer.Location = New System.Drawing.Point(144, 12)
        Me.btnAddCustomer.Name = "btnAddCustomer"
        Me.btnAddCustomer.Size = New System.Drawing.Size(27, 24)
        Me.btnAddCustomer.TabIndex = 39
        Me.btnAddCustomer.TabStop = False
        Me.btnAddCustomer.UseVisualStyleBackColor = False
        '
        'comSeller
        '
        Me.comSeller.FormattingEnabled = True
        Me.comSeller.Location = New System.Drawing.Point(251, 37)
        Me.comSeller.Name = "comSeller"
        Me.comSeller.Size = New System.Drawing.Size(209, 21)
        Me.comSeller.TabIndex = 37
        Me.comSeller.Tag = "[invoice.SellerNumber]"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(211, 40)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(34, 13)
        Me.Label19.TabIndex = 36
        Me.Label19.Text = "Myyjä"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(3, 117)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Laskutustapa"
        '
        'txtInvoiceCustomerNumber
        '
        Me.txtInvoiceCustomerNumber.Location = New System.Drawing.Point(2, 16)
        Me.txtInvoiceCustomerNumber.Name = "txtInvoiceCustomerNumber"
        Me.txtInvoiceCustomerNumber.Size = New System.Drawing.Size(86, 20)
        Me.txtInvoiceCustomerNumber.TabIndex = 0
        Me.txtInvoiceCustomerNumber.Tag = "[invoice.InvoiceCustomerNumber]"
        '
        'txtInvoiceCustomerAddress2
        '
        Me.txtInvoiceCustomerAddress2.Location = New System.Drawing.Point(2, 96)
        Me.txtInvoiceCustomerAddress2.Name = "txtInvoiceCustomerAddress2"
        Me.txtInvoiceCustomerAddress2.Size = New System.Drawing.Size(168, 20)
        Me.txtInvoiceCustomerAddress2.TabIndex = 4
        Me.txtInvoiceCustomerAddress2.Tag = "[invoice.InvoiceCustomerAddress2]"
        '
        'txtInvoiceNotes
        '
        Me.txtInvoiceNotes.Location = New System.Drawing.Point(251, 81)
        Me.txtInvoiceNotes.Multiline = True
        Me.txtInvoiceNotes.Name = "txtInvoiceNotes"
        Me.txtInvoiceNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInvoiceNotes.Size = New System.Drawing.Size(473, 49)
        Me.txtInvoiceNotes.TabIndex = 11
        Me.txtInvoiceNotes.Tag = "[invoice.InvoiceNotes]"
        '
        'txtInvoiceCustomerAddress1
        '
        Me.txtInvoiceCustomerAddress1.Location = New System.Drawing.Point(2, 76)
        Me.txtInvoiceCustomerAddress1.Name = "txtInvoiceCustomerAddress1"
        Me.txtInvoiceCustomerAddress1.Size = New System.Drawing.Size(168, 20)
        Me.txtInvoiceCustomerAddress1.TabIndex = 3
        Me.txtInvoiceCustomerAddress1.Tag = "[invoice.InvoiceCustomerAddress1]"
        '
        'btnInvoiceCustomer
        '
        Me.btnInvoiceCustomer.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnInvoiceCustomer.Image = CType(resources.GetObject("btnInvoiceCustomer.Image"), System.Drawing.Image)
        Me.btnInvoiceCustomer.Location = New System.Drawing.Point(92, 12)
        Me.btnInvoiceCustomer.Name = "btnInvoiceCustomer"
        Me.btnInvoiceCustomer.Size = New System.Drawing.Size(27, 24)
        Me.btnInvoiceCustomer.TabIndex = 34
        Me.btnInvoiceCustomer.TabStop = False
        Me.btnInvoiceCustomer.Text = "..."
        Me.btnInvoiceCustomer.UseVisualStyleBackColor = False
        '
        'txtInvoiceCustomerName2
        '
        Me.txtInvoiceCustomerName2.Location = New System.Drawing.Point(2, 56)
        Me.txtInvoiceCustomerName2.Name = "txtInvoiceCustomerName2"
        Me.txtInvoiceCustomerName2.Size = New System.Drawing.Size(168, 20)
        Me.txtInvoiceCustomerName2.TabIndex = 2
        Me.txtInvoiceCustomerName2.Tag = "[invoice.InvoiceCustomerName2]"
        '
        'txtInvoiceCustomerName1
        '
        Me.txtInvoiceCustomerName1.Location = New System.Drawing.Point(2, 36)
        Me.txtInvoiceCustomerName1.Name = "txtInvoiceCustomerName1"
        Me.txtInvoiceCustomerName1.Size = New System.Drawing.Size(168, 20)
        Me.txtInvoiceCustomerName1.TabIndex = 1
        Me.txtInvoiceCustomerName1.Tag = "[invoice.InvoiceCustomerName1]"
        '
        'comPaymentTerm
        '
        Me.comPaymentTerm.FormattingEnabled = True
        Me.comPaymentTerm.Location = New System.Drawing.Point(423, 15)
        Me.comPaymentTerm.Name = "comPaymentTerm"
        Me.comPaymentTerm.Size = New System.Drawing.Size(142, 21)
        Me.comPaymentTerm.TabIndex = 7
        Me.comPaymentTerm.Tag = "[invoice.PaymentTermNumber]"
        '
        'txtInvoiceYourReference
        '
        Me.txtInvoiceYourReference.Location = New System.Drawing.Point(539, 59)
        Me.txtInvoiceYourReference.Name = "txtInvoiceYourReference"
        Me.txtInvoiceYourReference.Size = New System.Drawing.Size(185, 20)
        Me.txtInvoiceYourReference.TabIndex = 10
        Me.txtInvoiceYourReference.Tag = "[invoice.InvoiceYourReference]"
        '
        'comInvoiceMethod
        '
        Me.comInvoiceMethod.FormattingEnabled = True
        Me.comInvoiceMethod.Location = New System.Drawing.Point(2, 137)
        Me.comInvoiceMethod.Name = "comInvoiceMethod"
        Me.comInvoiceMethod.Size = New System.Drawing.Size(168, 21)
        Me.comInvoiceMethod.TabIndex = 5
        Me.comInvoiceMethod.Tag = "[invoice.InvoiceMethodNumber]"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(187, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Viitteemme"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(3, 1)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(70, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Laskun saaja"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(217, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Pvm"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(479, 62)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Viitteenne"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(357, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Maksuehto"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(571, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Eräpäivä"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlDelivery
        '
        Me.pnlDelivery.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pnlDelivery.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDelivery.Controls.Add(Me.txtDeliveryCustomerName1)
        Me.pnlDelivery.Controls.Add(Me.txtDeliveryCustomerNumber)
        Me.pnlDelivery.Controls.Add(Me.txtDeliveryCustomerName2)
        Me.pnlDelivery.Controls.Add(Me.txtDeliveryCustomerAddress1)
        Me.pnlDelivery.Controls.Add(Me.txtDeliveryCustomerAddress2)
        Me.pnlDelivery.Controls.Add(Me.btnDeliveryCustomer)
        Me.pnlDelivery.Controls.Add(Me.Label13)
        Me.pnlDelivery.Controls.Add(Me.comDeliveryMethod)
        Me.pnlDelivery.Controls.Add(Me.comDeliveryTerm)
        Me.pnlDelivery.Location = New System.Drawing.Point(735, 1)
        Me.pnlDelivery.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.pnlDelivery.MaximumSize = New System.Drawing.Size(174, 200)
        Me.pnlDelivery.Name = "pnlDelivery"
        Me.pnlDelivery.Size = New System.Drawing.Size(172, 162)
        Me.pnlDelivery.TabIndex = 56
        '
        'txtDeliveryCustomerName1
        '
        Me.txtDeliveryCustomerName1.Location = New System.Drawing.Point(-1, 36)
        Me.txtDeliveryCustomerName1.Name = "txtDeliveryCustomerName1"
        Me.txtDeliveryCustomerName1.Size = New System.Drawing.Size(173, 20)
        Me.txtDeliveryCustomerName1.TabIndex = 13
        Me.txtDeliveryCustomerName1.Tag = "[invoice.DeliveryCustomerName1]"
        '
        'txtDeliveryCustomerNumber
        '
        Me.txtDeliveryCustomerNumber.Location = New System.Drawing.Point(-1, 16)
        Me.txtDeliveryCustomerNumber.Name = "txtDeliveryCustomerNumber"
        Me.txtDeliveryCustomerNumber.Size = New System.Drawing.Size(140, 20)
        Me.txtDeliveryCustomerNumber.TabIndex = 12
        Me.txtDeliveryCustomerNumber.Tag = "[invoice.DeliveryCustomerNumber]"
        '
        'txtDeliveryCustomerName2
        '
        Me.txtDeliveryCustomerName2.Location = New System.Drawing.Point(-1, 56)
        Me.txtDeliveryCustomerName2.Name = "txtDeliveryCustomerName2"
        Me.txtDeliveryCustomerName2.Size = New System.Drawing.Size(173, 20)
        Me.txtDeliveryCustomerName2.TabIndex = 14
        Me.txtDeliveryCustomerName2.Tag = "[invoice.DeliveryCustomerName2]"
        '
        'txtDeliveryCustomerAddress1
        '
        Me.txtDeliveryCustomerAddress1.Location = New System.Drawing.Point(-1, 76)
        Me.txtDeliveryCustomerAddress1.Name = "txtDeliveryCustomerAddress1"
        Me.txtDeliveryCustomerAddress1.Size = New System.Drawing.Size(173, 20)
        Me.txtDeliveryCustomerAddress1.TabIndex = 15
        Me.txtDeliveryCustomerAddress1.Tag = "[invoice.DeliveryCustomerAddress1]"
        '
        'txtDeliveryCustomerAddress2
        '
        Me.txtDeliveryCustomerAddress2.Location = New System.Drawing.Point(-1, 96)
        Me.txtDeliveryCustomerAddress2.Name = "txtDeliveryCustomerAddress2"
        Me.txtDeliveryCustomerAddress2.Size = New System.Drawing.Size(173, 20)
        Me.txtDeliveryCustomerAddress2.TabIndex = 16
        Me.txtDeliveryCustomerAddress2.Tag = "[invoice.DeliveryCustomerAddress2]"
        '
        'btnDeliveryCustomer
        '
        Me.btnDeliveryCustomer.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnDeliveryCustomer.Image = CType(resources.GetObject("btnDeliveryCustomer.Image"), System.Drawing.Image)
        Me.btnDeliveryCustomer.Location = New System.Drawing.Point(143, 12)
        Me.btnDeliveryCustomer.Name = "btnDeliveryCustomer"
        Me.btnDeliveryCustomer.Size = New System.Drawing.Size(27, 24)
        Me.btnDeliveryCustomer.TabIndex = 41
        Me.btnDeliveryCustomer.Text = "..."
        Me.btnDeliveryCustomer.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(1, 1)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 13)
        Me.Label13.TabIndex = 35
        Me.Label13.Text = "Toimitustiedot"
        '
        'comDeliveryMethod
        '
        Me.comDeliveryMethod.FormattingEnabled = True
        Me.comDeliveryMethod.Location = New System.Drawing.Point(-1, 117)
        Me.comDeliveryMethod.Name = "comDeliveryMethod"
        Me.comDeliveryMethod.Size = New System.Drawing.Size(174, 21)
        Me.comDeliveryMethod.TabIndex = 17
        Me.comDeliveryMethod.Tag = "[invoice.DeliveryMethodNumber]"
        '
        'comDeliveryTerm
        '
        Me.comDeliveryTerm.FormattingEnabled = True
        Me.comDeliveryTerm.Location = New System.Drawing.Point(-1, 139)
        Me.comDeliveryTerm.Name = "comDeliveryTerm"
        Me.comDeliveryTerm.Size = New System.Drawing.Size(174, 21)
        Me.comDeliveryTerm.TabIndex = 18
        Me.comDeliveryTerm.Tag = "[invoice.DeliveryTermNumber]"
        '
        'pnlOrder
        '
        Me.pnlOrder.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pnlOrder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOrder.Controls.Add(Me.btnOrderCustomer)
        Me.pnlOrder.Controls.Add(Me.txtOrderCustomerName1)
        Me.pnlOrder.Controls.Add(Me.txtOrderCustomerNumber)
        Me.pnlOrder.Controls.Add(Me.txtOrderCustomerName2)
        Me.pnlOrder.Controls.Add(Me.txtOrderCustomerAddress1)
        Me.pnlOrder.Controls.Add(Me.txtOrderCustomerAddress2)
        Me.pnlOrder.Controls.Add(Me.Label18)
        Me.pnlOrder.Location = New System.Drawing.Point(910, 1)
        Me.pnlOrder.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.pnlOrder.MaximumSize = New System.Drawing.Size(174, 200)
        Me.pnlOrder.Name = "pnlOrder"
        Me.pnlOrder.Size = New System.Drawing.Size(174, 162)
        Me.pnlOrder.TabIndex = 63
        '
        'btnOrderCustomer
        '
        Me.btnOrderCustomer.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnOrderCustomer.Image = CType(resources.GetObject("btnOrderCustomer.Image"), System.Drawing.Image)
        Me.btnOrderCustomer.Location = New System.Drawing.Point(142, 13)
        Me.btnOrderCustomer.Name = "btnOrderCustomer"
        Me.btnOrderCustomer.Size = New System.Drawing.Size(27, 24)
        Me.btnOrderCustomer.TabIndex = 42
        Me.btnOrderCustomer.Text = "..."
        Me.btnOrderCustomer.UseVisualStyleBackColor = False
        '
        'txtOrderCustomerName1
        '
        Me.txtOrderCustomerName1.Location = New System.Drawing.Point(-1, 36)
        Me.txtOrderCustomerName1.Name = "txtOrderCustomerName1"
        Me.txtOrderCustomerName1.Size = New System.Drawing.Size(173, 20)
        Me.txtOrderCustomerName1.TabIndex = 13
        Me.txtOrderCustomerName1.Tag = "[invoice.OrderCustomerName1]"
        '
        'txtOrderCustomerNumber
        '
        Me.txtOrderCustomerNumber.Location = New System.Drawing.Point(-1, 16)
        Me.txtOrderCustomerNumber.Name = "txtOrderCustomerNumber"
        Me.txtOrderCustomerNumber.Size = New System.Drawing.Size(140, 20)
        Me.txtOrderCustomerNumber.TabIndex = 12
        Me.txtOrderCustomerNumber.Tag = "[invoice.OrderCustomerNumber]"
        '
        'txtOrderCustomerName2
        '
        Me.txtOrderCustomerName2.Location = New System.Drawing.Point(-1, 56)
        Me.txtOrderCustomerName2.Name = "txtOrderCustomerName2"
        Me.txtOrderCustomerName2.Size = New System.Drawing.Size(173, 20)
        Me.txtOrderCustomerName2.TabIndex = 14
        Me.txtOrderCustomerName2.Tag = "[invoice.OrderCustomerName2]"
        '
        'txtOrderCustomerAddress1
        '
        Me.txtOrderCustomerAddress1.Location = New System.Drawing.Point(-1, 76)
        Me.txtOrderCustomerAddress1.Name = "txtOrderCustomerAddress1"
        Me.txtOrderCustomerAddress1.Size = New System.Drawing.Size(173, 20)
        Me.txtOrderCustomerAddress1.TabIndex = 15
        Me.txtOrderCustomerAddress1.Tag = "[invoice.OrderCustomerAddress1]"
        '
        'txtOrderCustomerAddress2
        '
        Me.txtOrderCustomerAddress2.Location = New System.Drawing.Point(-1, 96)
        Me.txtOrderCustomerAddress2.Name = "txtOrderCustomerAddress2"
        Me.txtOrderCustomerAddress2.Size = New System.Drawing.Size(173, 20)
        Me.txtOrderCustomerAddress2.TabIndex = 16
        Me.txtOrderCustomerAddress2.Tag = "[invoice.OrderCustomerAddress2]"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(3, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(38, 13)
        Me.Label18.TabIndex = 35
        Me.Label18.Text = "Tilaaja"
        '
        'lblInvoiceTaxSum
        '
        Me.lblInvoiceTaxSum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInvoiceTaxSum.AutoSize = True
        Me.lblInvoiceTaxSum.Location = New System.Drawing.Point(621, 6)
        Me.lblInvoiceTaxSum.Name = "lblInvoiceTaxSum"
        Me.lblInvoiceTaxSum.Size = New System.Drawing.Size(66, 13)
        Me.lblInvoiceTaxSum.TabIndex = 58
        Me.lblInvoiceTaxSum.Text = "Veron osuus"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(894, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 13)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "Verollinen summa"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(454, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Veroton summa"
        '
        'popStatus
        '
        Me.popStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HaeToolStripMenuItem, Me.KeskeneräisetKESKENToolStripMenuItem, Me.TulostetutTULOSTETTUToolStripMenuItem, Me.SuoritetutSUORITETTUToolStripMenuItem1})
        Me.popStatus.Name = "popStatus"
        Me.popStatus.Size = New System.Drawing.Size(211, 92)
        Me.popStatus.Text = "Hae kaikki"
        '
        'HaeToolStripMenuItem
        '
        Me.HaeToolStripMenuItem.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.HaeToolStripMenuItem.Name = "HaeToolStripMenuItem"
        Me.HaeToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.HaeToolStripMenuItem.Text = "HAE"
        '
        'KeskeneräisetKESKENToolStripMenuItem
        '
        Me.KeskeneräisetKESKENToolStripMenuItem.Name = "KeskeneräisetKESKENToolStripMenuItem"
        Me.KeskeneräisetKESKENToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.KeskeneräisetKESKENToolStripMenuItem.Text = "Keskeneräiset (KESKEN)"
        '
        'TulostetutTULOSTETTUToolStripMenuItem
        '
        Me.TulostetutTULOSTETTUToolStripMenuItem.Name = "TulostetutTULOSTETTUToolStripMenuItem"
        Me.TulostetutTULOSTETTUToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.TulostetutTULOSTETTUToolStripMenuItem.Text = "Tulostetut (TULOSTETTU)"
        '
        'SuoritetutSUORITETTUToolStripMenuItem1
        '
        Me.SuoritetutSUORITETTUToolStripMenuItem1.Name = "SuoritetutSUORITETTUToolStripMenuItem1"
        Me.SuoritetutSUORITETTUToolStripMenuItem1.Size = New System.Drawing.Size(210, 22)
        Me.SuoritetutSUORITETTUToolStripMenuItem1.Text = "Suoritetut (SUORITETTU)"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnPrintReceipt)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Controls.Add(Me.TextBox3)
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.txtStatus)
        Me.Panel2.Controls.Add(Me.lblStatus)
        Me.Panel2.Controls.Add(Me.txtNumber)
        Me.Panel2.Controls.Add(Me.lblNumber)
        Me.Panel2.Controls.Add(Me.txtInvoiceReference)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Location = New System.Drawing.Point(3, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1081, 33)
        Me.Panel2.TabIndex = 58
        '
        'btnPrintReceipt
        '
        Me.btnPrintReceipt.Location = New System.Drawing.Point(623, 5)
        Me.btnPrintReceipt.Name = "btnPrintReceipt"
        Me.btnPrintReceipt.Size = New System.Drawing.Size(108, 23)
        Me.btnPrintReceipt.TabIndex = 8
        Me.btnPrintReceipt.Text = "Tulosta käteiskuitti"
        Me.btnPrintReceipt.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Green
        Me.Label21.Location = New System.Drawing.Point(1017, 7)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(58, 17)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "LASKU"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(422, 9)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(43, 13)
        Me.Label20.TabIndex = 5
        Me.Label20.Text = "RF-viite"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtStatus
        '
        Me.txtStatus.ContextMenuStrip = Me.popStatus
        Me.txtStatus.Location = New System.Drawing.Point(883, 6)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(110, 20)
        Me.txtStatus.TabIndex = 4
        Me.txtStatus.TabStop = False
        Me.txtStatus.Text = "KESKEN"
        Me.txtStatus.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(853, 9)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(24, 13)
        Me.lblStatus.TabIndex = 3
        Me.lblStatus.Text = "Tila"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblStatus.Visible = False
        '
        'txtNumber
        '
        Me.txtNumber.Location = New System.Drawing.Point(66, 6)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(104, 20)
        Me.txtNumber.TabIndex = 1
        Me.txtNumber.TabStop = False
        Me.txtNumber.Tag = "[invoice.InvoiceNumber] [readonly]"
        '
        'lblNumber
        '
        Me.lblNumber.AutoSize = True
        Me.lblNumber.Location = New System.Drawing.Point(16, 9)
        Me.lblNumber.Name = "lblNumber"
        Me.lblNumber.Size = New System.Drawing.Size(44, 13)
        Me.lblNumber.TabIndex = 0
        Me.lblNumber.Text = "Numero"
        Me.lblNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(183, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Viitenumero"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 92.53376!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 24)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 68.18182!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 39.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1086, 39)
        Me.TableLayoutPanel1.TabIndex = 59
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Panel6, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel3, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.pnlInvoiceSums, 0, 2)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 228)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 4
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(1086, 303)
        Me.TableLayoutPanel3.TabIndex = 60
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.ToolStrip1)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(3, 3)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1080, 24)
        Me.Panel6.TabIndex = 64
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnInsertProduct})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(96, 25)
        Me.ToolStrip1.TabIndex = 50
        Me.ToolStrip1.Text = "ToolStrip2"
        '
        'btnInsertProduct
        '
        Me.btnInsertProduct.Image = CType(resources.GetObject("btnInsertProduct.Image"), System.Drawing.Image)
        Me.btnInsertProduct.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInsertProduct.Name = "btnInsertProduct"
        Me.btnInsertProduct.Size = New System.Drawing.Size(84, 22)
        Me.btnInsertProduct.Text = "Lisää tuote"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.grdRows)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 33)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1080, 235)
        Me.Panel3.TabIndex = 63
        '
        'grdRows
        '
        Me.grdRows.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdRows.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Tuotekoodi, Me.Nimike, Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Veroton, Me.Verollinen, Me.Tili, Me.KP})
        Me.grdRows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdRows.Location = New System.Drawing.Point(0, 0)
        Me.grdRows.Name = "grdRows"
        Me.grdRows.Size = New System.Drawing.Size(1080, 235)
        Me.grdRows.TabIndex = 0
        '
        'Tuotekoodi
        '
        Me.Tuotekoodi.HeaderText = "Tuotekoodi"
        Me.Tuotekoodi.Name = "Tuotekoodi"
        Me.Tuotekoodi.Width = 75
        '
        'Nimike
        '
        Me.Nimike.HeaderText = "Selite"
        Me.Nimike.Name = "Nimike"
        Me.Nimike.Width = 150
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.HeaderText = "Lisätietoja"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Kpl"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 50
        '
        'Column3
        '
        Me.Column3.HeaderText = "Yks"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 40
        '
        'Column4
        '
        Me.Column4.HeaderText = "à-hinta"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 50
        '
        'Column5
        '
        Me.Column5.HeaderText = "Vero%"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 40
        '
        'Column6
        '
        Me.Column6.HeaderText = "Vero"
        Me.Column6.Name = "Column6"
        '
        'Veroton
        '
        Me.Veroton.HeaderText = "Veroton"
        Me.Veroton.Name = "Veroton"
        '
        'Verollinen
        '
        Me.Verollinen.HeaderText = "Verollinen"
        Me.Verollinen.Name = "Verollinen"
        '
        'Tili
        '
        Me.Tili.HeaderText = "Tili"
        Me.Tili.Name = "Tili"
        Me.Tili.Width = 50
        '
        'KP
        '
        Me.KP.HeaderText = "KP"
        Me.KP.Name = "KP"
        Me.KP.Width = 50
        '
        'pnlInvoiceSums
        '
        Me.pnlInvoiceSums.Controls.Add(Me.TextBox4)
        Me.pnlInvoiceSums.Controls.Add(Me.Label7)
        Me.pnlInvoiceSums.Controls.Add(Me.chkRowsIncludeTaxes)
        Me.pnlInvoiceSums.Controls.Add(Me.Label17)
        Me.pnlInvoiceSums.Controls.Add(Me.txtInvoiceSumOpen)
        Me.pnlInvoiceSums.Controls.Add(Me.Label14)
        Me.pnlInvoiceSums.Controls.Add(Me.txtInvoicePaymentSum)
        Me.pnlInvoiceSums.Controls.Add(Me.txtInvoiceSumTax)
        Me.pnlInvoiceSums.Controls.Add(Me.Label5)
        Me.pnlInvoiceSums.Controls.Add(Me.lblInvoiceTaxSum)
        Me.pnlInvoiceSums.Controls.Add(Me.Label1)
        Me.pnlInvoiceSums.Controls.Add(Me.txtInvoiceSumWithoutTaxes)
        Me.pnlInvoiceSums.Controls.Add(Me.txtInvoiceSumWithTaxes)
        Me.pnlInvoiceSums.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInvoiceSums.Location = New System.Drawing.Point(3, 274)
        Me.pnlInvoiceSums.Name = "pnlInvoiceSums"
        Me.pnlInvoiceSums.Size = New System.Drawing.Size(1080, 26)
        Me.pnlInvoiceSums.TabIndex = 65
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(764, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 13)
        Me.Label7.TabIndex = 66
        Me.Label7.Text = "Pyöristys"
        '
        'chkRowsIncludeTaxes
        '
        Me.chkRowsIncludeTaxes.AutoSize = True
        Me.chkRowsIncludeTaxes.Location = New System.Drawing.Point(3, 4)
        Me.chkRowsIncludeTaxes.Name = "chkRowsIncludeTaxes"
        Me.chkRowsIncludeTaxes.Size = New System.Drawing.Size(126, 17)
        Me.chkRowsIncludeTaxes.TabIndex = 65
        Me.chkRowsIncludeTaxes.Tag = "[invoice.PricesIncludeTax]"
        Me.chkRowsIncludeTaxes.Text = "à-hinta sisältää veron"
        Me.chkRowsIncludeTaxes.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(184, 6)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 63
        Me.Label17.Text = "Avoinna"
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(312, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(60, 13)
        Me.Label14.TabIndex = 61
        Me.Label14.Text = "Suoritukset"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(143, 140)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 59
        Me.TextBox1.Tag = "[invoice.InvoiceSumWithoutTaxes]"
        '
        'txtInvoiceSumTaxi
        '
        Me.txtInvoiceSumTaxi.Location = New System.Drawing.Point(143, 140)
        Me.txtInvoiceSumTaxi.Name = "txtInvoiceSumTaxi"
        Me.txtInvoiceSumTaxi.Size = New System.Drawing.Size(100, 20)
        Me.txtInvoiceSumTaxi.TabIndex = 59
        Me.txtInvoiceSumTaxi.Tag = "[invoice.InvoiceSumTax]"
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Location = New System.Drawing.Point(221, 3)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.TabIndex = 62
        Me.TextBox2.TabStop = False
        Me.TextBox2.Tag = "[invoice.InvoiceSumWithoutTaxes]"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(143, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(27, 24)
        Me.Button1.TabIndex = 41
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = False
        '
        'fInvoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1086, 562)
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.MenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(929, 600)
        Me.Name = "fInvoice"
        Me.Text = "Lasku"
        Me.Controls.SetChildIndex(Me.MenuStrip, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel2, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel3, 0)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlDelivery.ResumeLayout(False)
        Me.pnlDelivery.PerformLayout()
        Me.pnlOrder.ResumeLayout(False)
        Me.pnlOrder.PerformLayout()
        Me.popStatus.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.grdRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInvoiceSums.ResumeLayout(False)
        Me.pnlInvoiceSums.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

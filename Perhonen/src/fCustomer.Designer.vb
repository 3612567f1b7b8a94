<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fCustomer
    Inherits Base.fBaseMainForm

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fCustomer))
        Me.txtCustomerNumber = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.comPaymentTerm = New System.Windows.Forms.ComboBox()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnuFunctions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeCustomerNumber = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.LisääTehtäväToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImportFromXML = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportFromCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMainPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintListOfCustomers = New System.Windows.Forms.ToolStripMenuItem()
        Me.TehtävätToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMainDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayCustomerTasks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayCustomerLinks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayCustomerCalendar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisplayCustomerPictures = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportFrom = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtCustomerName1 = New System.Windows.Forms.TextBox()
        Me.txtCustomerName2 = New System.Windows.Forms.TextBox()
        Me.txtCustomerAddress1 = New System.Windows.Forms.TextBox()
        Me.txtCustomerAddress2 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnEInvoiceInformation = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.txt = New System.Windows.Forms.TextBox()
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.txtCustomerVatRegistrationNumber = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.dtCustomerSince = New System.Windows.Forms.DateTimePicker()
        Me.lblCompanyVatRegistrationNumber = New System.Windows.Forms.LinkLabel()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCustomerInfo = New System.Windows.Forms.TextBox()
        Me.comCustomerGroup = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chklstCustomerProperties = New System.Windows.Forms.CheckedListBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.txtWww = New System.Windows.Forms.TextBox()
        Me.dtCustomerInformationChecked = New System.Windows.Forms.DateTimePicker()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblWww = New System.Windows.Forms.LinkLabel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCustomerNumber
        '
        Me.txtCustomerNumber.Location = New System.Drawing.Point(88, 27)
        Me.txtCustomerNumber.Name = "txtCustomerNumber"
        Me.txtCustomerNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtCustomerNumber.TabIndex = 1
        Me.txtCustomerNumber.TabStop = False
        Me.txtCustomerNumber.Tag = "[Customer.CustomerNumber][readonly]"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(38, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Numero"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(295, 179)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Maksuehto"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'comPaymentTerm
        '
        Me.comPaymentTerm.FormattingEnabled = True
        Me.comPaymentTerm.Location = New System.Drawing.Point(361, 175)
        Me.comPaymentTerm.Name = "comPaymentTerm"
        Me.comPaymentTerm.Size = New System.Drawing.Size(142, 21)
        Me.comPaymentTerm.TabIndex = 22
        Me.comPaymentTerm.Tag = "[Customer.PaymentTermNumber]"
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFunctions, Me.mnuMainPrint, Me.mnuMainDisplay})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(680, 24)
        Me.MenuStrip.TabIndex = 19
        Me.MenuStrip.Text = "MenuStrip2"
        '
        'mnuFunctions
        '
        Me.mnuFunctions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuChangeCustomerNumber, Me.ToolStripSeparator2, Me.LisääTehtäväToolStripMenuItem, Me.ToolStripSeparator1, Me.mnuImportFromXML, Me.mnuImportFromCSV})
        Me.mnuFunctions.Image = CType(resources.GetObject("mnuFunctions.Image"), System.Drawing.Image)
        Me.mnuFunctions.Name = "mnuFunctions"
        Me.mnuFunctions.Size = New System.Drawing.Size(91, 20)
        Me.mnuFunctions.Text = "Toiminnot"
        '
        'mnuChangeCustomerNumber
        '
        Me.mnuChangeCustomerNumber.Image = CType(resources.GetObject("mnuChangeCustomerNumber.Image"), System.Drawing.Image)
        Me.mnuChangeCustomerNumber.Name = "mnuChangeCustomerNumber"
        Me.mnuChangeCustomerNumber.Size = New System.Drawing.Size(267, 22)
        Me.mnuChangeCustomerNumber.Text = "Vaihda asiakasnumero..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(264, 6)
        '
        'LisääTehtäväToolStripMenuItem
        '
        Me.LisääTehtäväToolStripMenuItem.Image = CType(resources.GetObject("LisääTehtäväToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LisääTehtäväToolStripMenuItem.Name = "LisääTehtäväToolStripMenuItem"
        Me.LisääTehtäväToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.LisääTehtäväToolStripMenuItem.Text = "Lisää tehtävä"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(264, 6)
        '
        'mnuImportFromXML
        '
        Me.mnuImportFromXML.Name = "mnuImportFromXML"
        Me.mnuImportFromXML.Size = New System.Drawing.Size(267, 22)
        Me.mnuImportFromXML.Text = "Tuo asiakastietoja XML-tiedostosta..."
        Me.mnuImportFromXML.Visible = False
        '
        'mnuImportFromCSV
        '
        Me.mnuImportFromCSV.Image = CType(resources.GetObject("mnuImportFromCSV.Image"), System.Drawing.Image)
        Me.mnuImportFromCSV.Name = "mnuImportFromCSV"
        Me.mnuImportFromCSV.Size = New System.Drawing.Size(267, 22)
        Me.mnuImportFromCSV.Text = "Tuo asiakastietoja CSV-tiedostosta..."
        '
        'mnuMainPrint
        '
        Me.mnuMainPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintListOfCustomers, Me.TehtävätToolStripMenuItem})
        Me.mnuMainPrint.Image = CType(resources.GetObject("mnuMainPrint.Image"), System.Drawing.Image)
        Me.mnuMainPrint.Name = "mnuMainPrint"
        Me.mnuMainPrint.Size = New System.Drawing.Size(74, 20)
        Me.mnuMainPrint.Text = "Tulosta"
        '
        'mnuPrintListOfCustomers
        '
        Me.mnuPrintListOfCustomers.Image = CType(resources.GetObject("mnuPrintListOfCustomers.Image"), System.Drawing.Image)
        Me.mnuPrintListOfCustomers.Name = "mnuPrintListOfCustomers"
        Me.mnuPrintListOfCustomers.Size = New System.Drawing.Size(143, 22)
        Me.mnuPrintListOfCustomers.Text = "Asiakaslista..."
        '
        'TehtävätToolStripMenuItem
        '
        Me.TehtävätToolStripMenuItem.Enabled = False
        Me.TehtävätToolStripMenuItem.Image = CType(resources.GetObject("TehtävätToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TehtävätToolStripMenuItem.Name = "TehtävätToolStripMenuItem"
        Me.TehtävätToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.TehtävätToolStripMenuItem.Text = "Tehtävät..."
        '
        'mnuMainDisplay
        '
        Me.mnuMainDisplay.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDisplayCustomerTasks, Me.mnuDisplayCustomerLinks, Me.mnuDisplayCustomerCalendar, Me.mnuDisplayCustomerPictures})
        Me.mnuMainDisplay.Image = CType(resources.GetObject("mnuMainDisplay.Image"), System.Drawing.Image)
        Me.mnuMainDisplay.Name = "mnuMainDisplay"
        Me.mnuMainDisplay.Size = New System.Drawing.Size(66, 20)
        Me.mnuMainDisplay.Text = "Näytä"
        '
        'mnuDisplayCustomerTasks
        '
        Me.mnuDisplayCustomerTasks.Image = CType(resources.GetObject("mnuDisplayCustomerTasks.Image"), System.Drawing.Image)
        Me.mnuDisplayCustomerTasks.Name = "mnuDisplayCustomerTasks"
        Me.mnuDisplayCustomerTasks.Size = New System.Drawing.Size(238, 22)
        Me.mnuDisplayCustomerTasks.Text = "Asiakkaan tehtävät..."
        '
        'mnuDisplayCustomerLinks
        '
        Me.mnuDisplayCustomerLinks.Image = CType(resources.GetObject("mnuDisplayCustomerLinks.Image"), System.Drawing.Image)
        Me.mnuDisplayCustomerLinks.Name = "mnuDisplayCustomerLinks"
        Me.mnuDisplayCustomerLinks.Size = New System.Drawing.Size(238, 22)
        Me.mnuDisplayCustomerLinks.Text = "Asiakkaan linkit..."
        '
        'mnuDisplayCustomerCalendar
        '
        Me.mnuDisplayCustomerCalendar.Image = CType(resources.GetObject("mnuDisplayCustomerCalendar.Image"), System.Drawing.Image)
        Me.mnuDisplayCustomerCalendar.Name = "mnuDisplayCustomerCalendar"
        Me.mnuDisplayCustomerCalendar.Size = New System.Drawing.Size(238, 22)
        Me.mnuDisplayCustomerCalendar.Text = "Asiakkaan kalenterimerkinnät..."
        '
        'mnuDisplayCustomerPictures
        '
        Me.mnuDisplayCustomerPictures.Image = CType(resources.GetObject("mnuDisplayCustomerPictures.Image"), System.Drawing.Image)
        Me.mnuDisplayCustomerPictures.Name = "mnuDisplayCustomerPictures"
        Me.mnuDisplayCustomerPictures.Size = New System.Drawing.Size(238, 22)
        Me.mnuDisplayCustomerPictures.Text = "Asiakkaan kuvat..."
        '
        'mnuImportFrom
        '
        Me.mnuImportFrom.Name = "mnuImportFrom"
        Me.mnuImportFrom.Size = New System.Drawing.Size(32, 19)
        '
        'txtCustomerName1
        '
        Me.txtCustomerName1.Location = New System.Drawing.Point(88, 53)
        Me.txtCustomerName1.Name = "txtCustomerName1"
        Me.txtCustomerName1.Size = New System.Drawing.Size(168, 20)
        Me.txtCustomerName1.TabIndex = 2
        Me.txtCustomerName1.Tag = "[Customer.CustomerName1]"
        '
        'txtCustomerName2
        '
        Me.txtCustomerName2.Location = New System.Drawing.Point(88, 73)
        Me.txtCustomerName2.Name = "txtCustomerName2"
        Me.txtCustomerName2.Size = New System.Drawing.Size(168, 20)
        Me.txtCustomerName2.TabIndex = 3
        Me.txtCustomerName2.Tag = "[Customer.CustomerName2]"
        '
        'txtCustomerAddress1
        '
        Me.txtCustomerAddress1.Location = New System.Drawing.Point(88, 93)
        Me.txtCustomerAddress1.Name = "txtCustomerAddress1"
        Me.txtCustomerAddress1.Size = New System.Drawing.Size(168, 20)
        Me.txtCustomerAddress1.TabIndex = 4
        Me.txtCustomerAddress1.Tag = "[Customer.CustomerAddress1]"
        '
        'txtCustomerAddress2
        '
        Me.txtCustomerAddress2.Location = New System.Drawing.Point(88, 113)
        Me.txtCustomerAddress2.Name = "txtCustomerAddress2"
        Me.txtCustomerAddress2.Size = New System.Drawing.Size(168, 20)
        Me.txtCustomerAddress2.TabIndex = 5
        Me.txtCustomerAddress2.Tag = "[Customer.CustomerAddress2]"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(361, 87)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(168, 20)
        Me.TextBox5.TabIndex = 14
        Me.TextBox5.Tag = "[Customer.CustomerPhone]"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(38, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Asiakas"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(313, 90)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(42, 13)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Puhelin"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolTip
        '
        Me.ToolTip.IsBalloon = True
        '
        'btnEInvoiceInformation
        '
        Me.btnEInvoiceInformation.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnEInvoiceInformation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnEInvoiceInformation.Image = Global.Perhonen.My.Resources.Resources.e_invoice
        Me.btnEInvoiceInformation.Location = New System.Drawing.Point(229, 27)
        Me.btnEInvoiceInformation.Name = "btnEInvoiceInformation"
        Me.btnEInvoiceInformation.Size = New System.Drawing.Size(27, 24)
        Me.btnEInvoiceInformation.TabIndex = 35
        Me.btnEInvoiceInformation.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnEInvoiceInformation, "Verkkolaskuasetukset")
        Me.btnEInvoiceInformation.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(274, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Asiakkuus alkoi"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(295, 70)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Sähköposti"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(361, 67)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(168, 20)
        Me.TextBox7.TabIndex = 13
        Me.TextBox7.Tag = "[Customer.CustomerEmail]"
        '
        'txt
        '
        Me.txt.Location = New System.Drawing.Point(361, 27)
        Me.txt.Name = "txt"
        Me.txt.Size = New System.Drawing.Size(168, 20)
        Me.txt.TabIndex = 11
        Me.txt.Tag = "[Customer.CustomerVatRegistrationNumber]"
        '
        'txtNumber
        '
        Me.txtNumber.Location = New System.Drawing.Point(89, 59)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtNumber.TabIndex = 12
        Me.txtNumber.Tag = "[Customer.CustomerNumber]"
        '
        'txtCustomerVatRegistrationNumber
        '
        Me.txtCustomerVatRegistrationNumber.Location = New System.Drawing.Point(89, 79)
        Me.txtCustomerVatRegistrationNumber.Name = "txtCustomerVatRegistrationNumber"
        Me.txtCustomerVatRegistrationNumber.Size = New System.Drawing.Size(168, 20)
        Me.txtCustomerVatRegistrationNumber.TabIndex = 57
        Me.txtCustomerVatRegistrationNumber.Tag = "[Customer.CustomerVatRegistrationNumber]"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(89, 105)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(168, 20)
        Me.TextBox1.TabIndex = 57
        Me.TextBox1.Tag = "[Customer.CustomerName1]"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(89, 125)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(168, 20)
        Me.TextBox2.TabIndex = 59
        Me.TextBox2.Tag = "[Customer.CustomerName2]"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(89, 145)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(168, 20)
        Me.TextBox3.TabIndex = 58
        Me.TextBox3.Tag = "[Customer.CustomerAddress1]"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(89, 165)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(168, 20)
        Me.TextBox4.TabIndex = 55
        Me.TextBox4.Tag = "[Customer.CustomerAddress2]"
        '
        'dtCustomerSince
        '
        Me.dtCustomerSince.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtCustomerSince.Location = New System.Drawing.Point(361, 135)
        Me.dtCustomerSince.Name = "dtCustomerSince"
        Me.dtCustomerSince.Size = New System.Drawing.Size(110, 20)
        Me.dtCustomerSince.TabIndex = 20
        Me.dtCustomerSince.Tag = "[customer.CustomerSince]"
        '
        'lblCompanyVatRegistrationNumber
        '
        Me.lblCompanyVatRegistrationNumber.AutoSize = True
        Me.lblCompanyVatRegistrationNumber.Location = New System.Drawing.Point(306, 30)
        Me.lblCompanyVatRegistrationNumber.Name = "lblCompanyVatRegistrationNumber"
        Me.lblCompanyVatRegistrationNumber.Size = New System.Drawing.Size(49, 13)
        Me.lblCompanyVatRegistrationNumber.TabIndex = 11
        Me.lblCompanyVatRegistrationNumber.TabStop = True
        Me.lblCompanyVatRegistrationNumber.Text = "Y-tunnus"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(88, 139)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(168, 20)
        Me.TextBox6.TabIndex = 6
        Me.TextBox6.Tag = "[Customer.InvoiceCustomerName1]"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(88, 159)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(168, 20)
        Me.TextBox8.TabIndex = 7
        Me.TextBox8.Tag = "[Customer.InvoiceCustomerName2]"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(88, 179)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(168, 20)
        Me.TextBox10.TabIndex = 8
        Me.TextBox10.Tag = "[Customer.InvoiceCustomerAddress1]"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(88, 199)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(168, 20)
        Me.TextBox11.TabIndex = 9
        Me.TextBox11.Tag = "[Customer.InvoiceCustomerAddress2]"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(6, 143)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 13)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "Laskutustiedot"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(57, 247)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 13)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Info"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCustomerInfo
        '
        Me.txtCustomerInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtCustomerInfo.Location = New System.Drawing.Point(88, 247)
        Me.txtCustomerInfo.Multiline = True
        Me.txtCustomerInfo.Name = "txtCustomerInfo"
        Me.txtCustomerInfo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCustomerInfo.Size = New System.Drawing.Size(585, 168)
        Me.txtCustomerInfo.TabIndex = 40
        Me.txtCustomerInfo.Tag = "[Customer.CustomerInfo]"
        '
        'comCustomerGroup
        '
        Me.comCustomerGroup.FormattingEnabled = True
        Me.comCustomerGroup.Location = New System.Drawing.Point(361, 198)
        Me.comCustomerGroup.Name = "comCustomerGroup"
        Me.comCustomerGroup.Size = New System.Drawing.Size(168, 21)
        Me.comCustomerGroup.TabIndex = 30
        Me.comCustomerGroup.Tag = "[Customer.CustomerGroupID]"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(282, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 13)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Yhteyshenkilö"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chklstCustomerProperties
        '
        Me.chklstCustomerProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.chklstCustomerProperties.FormattingEnabled = True
        Me.chklstCustomerProperties.Items.AddRange(New Object() {"Ominaisuus 1", "Ominaisuus 2", "Ominaisuus 3", "Ominaisuus 4", "Ominaisuus 5", "Ominaisuus 6", "Ominaisuus 7"})
        Me.chklstCustomerProperties.Location = New System.Drawing.Point(535, 27)
        Me.chklstCustomerProperties.Name = "chklstCustomerProperties"
        Me.chklstCustomerProperties.Size = New System.Drawing.Size(138, 199)
        Me.chklstCustomerProperties.TabIndex = 38
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(361, 47)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(168, 20)
        Me.TextBox9.TabIndex = 12
        Me.TextBox9.Tag = "[Customer.CustomerContact]"
        '
        'txtWww
        '
        Me.txtWww.Location = New System.Drawing.Point(361, 107)
        Me.txtWww.Name = "txtWww"
        Me.txtWww.Size = New System.Drawing.Size(168, 20)
        Me.txtWww.TabIndex = 15
        Me.txtWww.Tag = "[Customer.CustomerWWWAddress]"
        '
        'dtCustomerInformationChecked
        '
        Me.dtCustomerInformationChecked.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtCustomerInformationChecked.Location = New System.Drawing.Point(361, 155)
        Me.dtCustomerInformationChecked.Name = "dtCustomerInformationChecked"
        Me.dtCustomerInformationChecked.ShowCheckBox = True
        Me.dtCustomerInformationChecked.Size = New System.Drawing.Size(110, 20)
        Me.dtCustomerInformationChecked.TabIndex = 21
        Me.dtCustomerInformationChecked.Tag = "[customer.CustomerInformationChecked]"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(265, 159)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 13)
        Me.Label10.TabIndex = 40
        Me.Label10.Text = "Tiedot tarkastettu"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblWww
        '
        Me.lblWww.AutoSize = True
        Me.lblWww.Location = New System.Drawing.Point(296, 110)
        Me.lblWww.Name = "lblWww"
        Me.lblWww.Size = New System.Drawing.Size(65, 13)
        Me.lblWww.TabIndex = 41
        Me.lblWww.TabStop = True
        Me.lblWww.Text = "Www-osoite"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(283, 202)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 42
        Me.Label9.Text = "Asiakasryhmä"
        '
        'fCustomer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(680, 453)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblWww)
        Me.Controls.Add(Me.dtCustomerInformationChecked)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtWww)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.chklstCustomerProperties)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.txtCustomerInfo)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnEInvoiceInformation)
        Me.Controls.Add(Me.lblCompanyVatRegistrationNumber)
        Me.Controls.Add(Me.dtCustomerSince)
        Me.Controls.Add(Me.txt)
        Me.Controls.Add(Me.txtCustomerName1)
        Me.Controls.Add(Me.txtCustomerName2)
        Me.Controls.Add(Me.txtCustomerAddress1)
        Me.Controls.Add(Me.txtCustomerAddress2)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtCustomerNumber)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.comCustomerGroup)
        Me.Controls.Add(Me.comPaymentTerm)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(552, 415)
        Me.Name = "fCustomer"
        Me.Text = "Asiakas"
        Me.Controls.SetChildIndex(Me.comPaymentTerm, 0)
        Me.Controls.SetChildIndex(Me.comCustomerGroup, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.txtCustomerNumber, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip, 0)
        Me.Controls.SetChildIndex(Me.TextBox5, 0)
        Me.Controls.SetChildIndex(Me.TextBox7, 0)
        Me.Controls.SetChildIndex(Me.txtCustomerAddress2, 0)
        Me.Controls.SetChildIndex(Me.txtCustomerAddress1, 0)
        Me.Controls.SetChildIndex(Me.txtCustomerName2, 0)
        Me.Controls.SetChildIndex(Me.txtCustomerName1, 0)
        Me.Controls.SetChildIndex(Me.txt, 0)
        Me.Controls.SetChildIndex(Me.dtCustomerSince, 0)
        Me.Controls.SetChildIndex(Me.lblCompanyVatRegistrationNumber, 0)
        Me.Controls.SetChildIndex(Me.btnEInvoiceInformation, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.TextBox11, 0)
        Me.Controls.SetChildIndex(Me.txtCustomerInfo, 0)
        Me.Controls.SetChildIndex(Me.TextBox10, 0)
        Me.Controls.SetChildIndex(Me.TextBox8, 0)
        Me.Controls.SetChildIndex(Me.TextBox6, 0)
        Me.Controls.SetChildIndex(Me.chklstCustomerProperties, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.TextBox9, 0)
        Me.Controls.SetChildIndex(Me.txtWww, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.dtCustomerInformationChecked, 0)
        Me.Controls.SetChildIndex(Me.lblWww, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCustomerNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents comPaymentTerm As System.Windows.Forms.ComboBox
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuMainPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintListOfCustomers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtCustomerName1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerName2 As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents txt As System.Windows.Forms.TextBox
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerVatRegistrationNumber As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents dtCustomerSince As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblCompanyVatRegistrationNumber As System.Windows.Forms.LinkLabel
    Friend WithEvents mnuFunctions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChangeCustomerNumber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEInvoiceInformation As System.Windows.Forms.Button
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCustomerInfo As System.Windows.Forms.TextBox
    Public WithEvents mnuImportFromXML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportFromCSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LisääTehtäväToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TehtävätToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents comCustomerGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chklstCustomerProperties As System.Windows.Forms.CheckedListBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents txtWww As System.Windows.Forms.TextBox
    Friend WithEvents dtCustomerInformationChecked As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblWww As System.Windows.Forms.LinkLabel
    Public WithEvents mnuImportFrom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMainDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayCustomerTasks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayCustomerLinks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayCustomerCalendar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisplayCustomerPictures As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class fSolvezaMain
    Inherits Base.fBaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fSolvezaMain))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnProducts = New System.Windows.Forms.Button()
        Me.btnMembers = New System.Windows.Forms.Button()
        Me.btnCustomers = New System.Windows.Forms.Button()
        Me.btnSalesOrders = New System.Windows.Forms.Button()
        Me.btnInvoices = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnMemberInvoicing = New System.Windows.Forms.Button()
        Me.btnContracts = New System.Windows.Forms.Button()
        Me.btnCloseProgram = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuMainProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCustomers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMembers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProducts = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSalesOrders = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuInvoices = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContracts = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMemberInvoicing = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCloseProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBackup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBackupDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRestoreDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCheckLicense = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOrderLicense = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInstallBarcodes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOrderWebShop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMainSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGeneralSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCompanySettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEinvoiceSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAccounts = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOwnReportsSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearchSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSellers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPersons = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuProductGroups = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMemberTypes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMemberAgeGroups = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMainHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAboutProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUserManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEula = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWww = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lnkGdpr = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnProducts)
        Me.GroupBox1.Controls.Add(Me.btnMembers)
        Me.GroupBox1.Controls.Add(Me.btnCustomers)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(150, 100)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'btnProducts
        '
        Me.btnProducts.Image = CType(resources.GetObject("btnProducts.Image"), System.Drawing.Image)
        Me.btnProducts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProducts.Location = New System.Drawing.Point(7, 70)
        Me.btnProducts.Name = "btnProducts"
        Me.btnProducts.Size = New System.Drawing.Size(138, 23)
        Me.btnProducts.TabIndex = 0
        Me.btnProducts.Text = "Tuotteet"
        Me.btnProducts.UseVisualStyleBackColor = True
        '
        'btnMembers
        '
        Me.btnMembers.Image = CType(resources.GetObject("btnMembers.Image"), System.Drawing.Image)
        Me.btnMembers.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMembers.Location = New System.Drawing.Point(6, 43)
        Me.btnMembers.Name = "btnMembers"
        Me.btnMembers.Size = New System.Drawing.Size(138, 23)
        Me.btnMembers.TabIndex = 0
        Me.btnMembers.Text = "Jäsenet"
        Me.btnMembers.UseVisualStyleBackColor = True
        '
        'btnCustomers
        '
        Me.btnCustomers.Image = CType(resources.GetObject("btnCustomers.Image"), System.Drawing.Image)
        Me.btnCustomers.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCustomers.Location = New System.Drawing.Point(7, 14)
        Me.btnCustomers.Name = "btnCustomers"
        Me.btnCustomers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCustomers.Size = New System.Drawing.Size(138, 23)
        Me.btnCustomers.TabIndex = 0
        Me.btnCustomers.Text = "Asiakkaat"
        Me.btnCustomers.UseVisualStyleBackColor = True
        '
        'btnSalesOrders
        '
        Me.btnSalesOrders.Image = CType(resources.GetObject("btnSalesOrders.Image"), System.Drawing.Image)
        Me.btnSalesOrders.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSalesOrders.Location = New System.Drawing.Point(7, 14)
        Me.btnSalesOrders.Name = "btnSalesOrders"
        Me.btnSalesOrders.Size = New System.Drawing.Size(138, 23)
        Me.btnSalesOrders.TabIndex = 0
        Me.btnSalesOrders.Text = "Myyntitilaukset"
        Me.btnSalesOrders.UseVisualStyleBackColor = True
        '
        'btnInvoices
        '
        Me.btnInvoices.Image = CType(resources.GetObject("btnInvoices.Image"), System.Drawing.Image)
        Me.btnInvoices.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInvoices.Location = New System.Drawing.Point(6, 14)
        Me.btnInvoices.Name = "btnInvoices"
        Me.btnInvoices.Size = New System.Drawing.Size(138, 23)
        Me.btnInvoices.TabIndex = 0
        Me.btnInvoices.Text = "Laskut"
        Me.btnInvoices.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnMemberInvoicing)
        Me.GroupBox4.Controls.Add(Me.btnContracts)
        Me.GroupBox4.Controls.Add(Me.btnInvoices)
        Me.GroupBox4.Location = New System.Drawing.Point(168, 27)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(150, 100)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        '
        'btnMemberInvoicing
        '
        Me.btnMemberInvoicing.Image = CType(resources.GetObject("btnMemberInvoicing.Image"), System.Drawing.Image)
        Me.btnMemberInvoicing.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMemberInvoicing.Location = New System.Drawing.Point(6, 70)
        Me.btnMemberInvoicing.Name = "btnMemberInvoicing"
        Me.btnMemberInvoicing.Size = New System.Drawing.Size(138, 23)
        Me.btnMemberInvoicing.TabIndex = 0
        Me.btnMemberInvoicing.Text = "Jäsenlaskutus"
        Me.btnMemberInvoicing.UseVisualStyleBackColor = True
        '
        'btnContracts
        '
        Me.btnContracts.Image = CType(resources.GetObject("btnContracts.Image"), System.Drawing.Image)
        Me.btnContracts.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContracts.Location = New System.Drawing.Point(6, 43)
        Me.btnContracts.Name = "btnContracts"
        Me.btnContracts.Size = New System.Drawing.Size(138, 23)
        Me.btnContracts.TabIndex = 0
        Me.btnContracts.Text = "Sopimuslaskutus"
        Me.btnContracts.UseVisualStyleBackColor = True
        '
        'btnCloseProgram
        '
        Me.btnCloseProgram.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCloseProgram.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCloseProgram.Location = New System.Drawing.Point(12, 157)
        Me.btnCloseProgram.Name = "btnCloseProgram"
        Me.btnCloseProgram.Size = New System.Drawing.Size(463, 39)
        Me.btnCloseProgram.TabIndex = 2
        Me.btnCloseProgram.Text = "Sulje ohjelma"
        Me.btnCloseProgram.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMainProgram, Me.mnuFunctions, Me.mnuMainSettings, Me.mnuMainHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(484, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuMainProgram
        '
        Me.mnuMainProgram.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCustomers, Me.mnuMembers, Me.mnuProducts, Me.ToolStripSeparator8, Me.mnuSalesOrders, Me.ToolStripSeparator1, Me.mnuInvoices, Me.mnuContracts, Me.mnuMemberInvoicing, Me.ToolStripSeparator3, Me.mnuCloseProgram})
        Me.mnuMainProgram.Image = CType(resources.GetObject("mnuMainProgram.Image"), System.Drawing.Image)
        Me.mnuMainProgram.Name = "mnuMainProgram"
        Me.mnuMainProgram.Size = New System.Drawing.Size(80, 20)
        Me.mnuMainProgram.Text = "Ohjelma"
        '
        'mnuCustomers
        '
        Me.mnuCustomers.Image = CType(resources.GetObject("mnuCustomers.Image"), System.Drawing.Image)
        Me.mnuCustomers.Name = "mnuCustomers"
        Me.mnuCustomers.Size = New System.Drawing.Size(164, 22)
        Me.mnuCustomers.Text = "Asiakkaat..."
        '
        'mnuMembers
        '
        Me.mnuMembers.Image = CType(resources.GetObject("mnuMembers.Image"), System.Drawing.Image)
        Me.mnuMembers.Name = "mnuMembers"
        Me.mnuMembers.Size = New System.Drawing.Size(164, 22)
        Me.mnuMembers.Text = "Jäsenet..."
        '
        'mnuProducts
        '
        Me.mnuProducts.Image = CType(resources.GetObject("mnuProducts.Image"), System.Drawing.Image)
        Me.mnuProducts.Name = "mnuProducts"
        Me.mnuProducts.Size = New System.Drawing.Size(164, 22)
        Me.mnuProducts.Text = "Tuotteet..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(161, 6)
        '
        'mnuSalesOrders
        '
        Me.mnuSalesOrders.Image = CType(resources.GetObject("mnuSalesOrders.Image"), System.Drawing.Image)
        Me.mnuSalesOrders.Name = "mnuSalesOrders"
        Me.mnuSalesOrders.Size = New System.Drawing.Size(164, 22)
        Me.mnuSalesOrders.Text = "Myyntitilaukset..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(161, 6)
        '
        'mnuInvoices
        '
        Me.mnuInvoices.Image = CType(resources.GetObject("mnuInvoices.Image"), System.Drawing.Image)
        Me.mnuInvoices.Name = "mnuInvoices"
        Me.mnuInvoices.Size = New System.Drawing.Size(164, 22)
        Me.mnuInvoices.Text = "Laskut..."
        '
        'mnuContracts
        '
        Me.mnuContracts.Image = CType(resources.GetObject("mnuContracts.Image"), System.Drawing.Image)
        Me.mnuContracts.Name = "mnuContracts"
        Me.mnuContracts.Size = New System.Drawing.Size(164, 22)
        Me.mnuContracts.Text = "Sopimuslaskut..."
        '
        'mnuMemberInvoicing
        '
        Me.mnuMemberInvoicing.Image = CType(resources.GetObject("mnuMemberInvoicing.Image"), System.Drawing.Image)
        Me.mnuMemberInvoicing.Name = "mnuMemberInvoicing"
        Me.mnuMemberInvoicing.Size = New System.Drawing.Size(164, 22)
        Me.mnuMemberInvoicing.Text = "Jäsenlaskutus..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(161, 6)
        '
        'mnuCloseProgram
        '
        Me.mnuCloseProgram.Image = CType(resources.GetObject("mnuCloseProgram.Image"), System.Drawing.Image)
        Me.mnuCloseProgram.Name = "mnuCloseProgram"
        Me.mnuCloseProgram.Size = New System.Drawing.Size(164, 22)
        Me.mnuCloseProgram.Text = "Sulje ohjelma..."
        '
        'mnuFunctions
        '
        Me.mnuFunctions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBackup, Me.ToolStripSeparator2, Me.mnuCheckLicense, Me.mnuOrderLicense, Me.mnuInstallBarcodes, Me.mnuOrderWebShop})
        Me.mnuFunctions.Image = CType(resources.GetObject("mnuFunctions.Image"), System.Drawing.Image)
        Me.mnuFunctions.Name = "mnuFunctions"
        Me.mnuFunctions.Size = New System.Drawing.Size(91, 20)
        Me.mnuFunctions.Text = "Toiminnot"
        '
        'mnuBackup
        '
        Me.mnuBackup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBackupDatabase, Me.mnuRestoreDatabase})
        Me.mnuBackup.Image = CType(resources.GetObject("mnuBackup.Image"), System.Drawing.Image)
        Me.mnuBackup.Name = "mnuBackup"
        Me.mnuBackup.Size = New System.Drawing.Size(305, 22)
        Me.mnuBackup.Text = "Tietokannan varmuuskopiointi ja palautus..."
        '
        'mnuBackupDatabase
        '
        Me.mnuBackupDatabase.Image = CType(resources.GetObject("mnuBackupDatabase.Image"), System.Drawing.Image)
        Me.mnuBackupDatabase.Name = "mnuBackupDatabase"
        Me.mnuBackupDatabase.Size = New System.Drawing.Size(272, 22)
        Me.mnuBackupDatabase.Text = "Tee tietokannasta varmuuskopio..."
        '
        'mnuRestoreDatabase
        '
        Me.mnuRestoreDatabase.Image = CType(resources.GetObject("mnuRestoreDatabase.Image"), System.Drawing.Image)
        Me.mnuRestoreDatabase.Name = "mnuRestoreDatabase"
        Me.mnuRestoreDatabase.Size = New System.Drawing.Size(272, 22)
        Me.mnuRestoreDatabase.Text = "Palauta tietokanta varmuuskopiosta..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(302, 6)
        '
        'mnuCheckLicense
        '
        Me.mnuCheckLicense.Image = CType(resources.GetObject("mnuCheckLicense.Image"), System.Drawing.Image)
        Me.mnuCheckLicense.Name = "mnuCheckLicense"
        Me.mnuCheckLicense.Size = New System.Drawing.Size(305, 22)
        Me.mnuCheckLicense.Text = "Tarkasta ohjelmalisenssin tila"
        '
        'mnuOrderLicense
        '
        Me.mnuOrderLicense.Image = CType(resources.GetObject("mnuOrderLicense.Image"), System.Drawing.Image)
        Me.mnuOrderLicense.Name = "mnuOrderLicense"
        Me.mnuOrderLicense.Size = New System.Drawing.Size(305, 22)
        Me.mnuOrderLicense.Text = "Tilaa maksullinen versio..."
        '
        'mnuInstallBarcodes
        '
        Me.mnuInstallBarcodes.Image = CType(resources.GetObject("mnuInstallBarcodes.Image"), System.Drawing.Image)
        Me.mnuInstallBarcodes.Name = "mnuInstallBarcodes"
        Me.mnuInstallBarcodes.Size = New System.Drawing.Size(305, 22)
        Me.mnuInstallBarcodes.Text = "Asenna viivakoodifontti..."
        '
        'mnuOrderWebShop
        '
        Me.mnuOrderWebShop.Enabled = False
        Me.mnuOrderWebShop.Image = CType(resources.GetObject("mnuOrderWebShop.Image"), System.Drawing.Image)
        Me.mnuOrderWebShop.Name = "mnuOrderWebShop"
        Me.mnuOrderWebShop.Size = New System.Drawing.Size(305, 22)
        Me.mnuOrderWebShop.Text = "Tilaa nettikauppa..."
        Me.mnuOrderWebShop.Visible = False
        '
        'mnuMainSettings
        '
        Me.mnuMainSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGeneralSettings, Me.mnuCompanySettings, Me.mnuEinvoiceSettings, Me.mnuAccounts, Me.ToolStripSeparator4, Me.mnuOwnReportsSettings, Me.mnuPrintSettings, Me.mnuSearchSettings, Me.ToolStripSeparator5, Me.mnuSellers, Me.mnuPersons, Me.ToolStripSeparator9, Me.mnuProductGroups, Me.ToolStripSeparator10, Me.mnuMemberTypes, Me.mnuMemberAgeGroups})
        Me.mnuMainSettings.Image = CType(resources.GetObject("mnuMainSettings.Image"), System.Drawing.Image)
        Me.mnuMainSettings.Name = "mnuMainSettings"
        Me.mnuMainSettings.Size = New System.Drawing.Size(86, 20)
        Me.mnuMainSettings.Text = "Asetukset"
        '
        'mnuGeneralSettings
        '
        Me.mnuGeneralSettings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuGeneralSettings.Image = CType(resources.GetObject("mnuGeneralSettings.Image"), System.Drawing.Image)
        Me.mnuGeneralSettings.Name = "mnuGeneralSettings"
        Me.mnuGeneralSettings.Size = New System.Drawing.Size(186, 22)
        Me.mnuGeneralSettings.Text = "Yleiset asetukset..."
        '
        'mnuCompanySettings
        '
        Me.mnuCompanySettings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.mnuCompanySettings.Image = CType(resources.GetObject("mnuCompanySettings.Image"), System.Drawing.Image)
        Me.mnuCompanySettings.Name = "mnuCompanySettings"
        Me.mnuCompanySettings.Size = New System.Drawing.Size(186, 22)
        Me.mnuCompanySettings.Text = "Yrityksen tiedot..."
        '
        'mnuEinvoiceSettings
        '
        Me.mnuEinvoiceSettings.Image = CType(resources.GetObject("mnuEinvoiceSettings.Image"), System.Drawing.Image)
        Me.mnuEinvoiceSettings.Name = "mnuEinvoiceSettings"
        Me.mnuEinvoiceSettings.Size = New System.Drawing.Size(186, 22)
        Me.mnuEinvoiceSettings.Text = "Verkkolaskuasetukset"
        '
        'mnuAccounts
        '
        Me.mnuAccounts.Image = CType(resources.GetObject("mnuAccounts.Image"), System.Drawing.Image)
        Me.mnuAccounts.Name = "mnuAccounts"
        Me.mnuAccounts.Size = New System.Drawing.Size(186, 22)
        Me.mnuAccounts.Text = "Tilit..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(183, 6)
        '
        'mnuOwnReportsSettings
        '
        Me.mnuOwnReportsSettings.Image = CType(resources.GetObject("mnuOwnReportsSettings.Image"), System.Drawing.Image)
        Me.mnuOwnReportsSettings.Name = "mnuOwnReportsSettings"
        Me.mnuOwnReportsSettings.Size = New System.Drawing.Size(186, 22)
        Me.mnuOwnReportsSettings.Text = "Omat raportit..."
        '
        'mnuPrintSettings
        '
        Me.mnuPrintSettings.Image = CType(resources.GetObject("mnuPrintSettings.Image"), System.Drawing.Image)
        Me.mnuPrintSettings.Name = "mnuPrintSettings"
        Me.mnuPrintSettings.Size = New System.Drawing.Size(186, 22)
        Me.mnuPrintSettings.Text = "Tulostusasetukset..."
        '
        'mnuSearchSettings
        '
        Me.mnuSearchSettings.Image = CType(resources.GetObject("mnuSearchSettings.Image"), System.Drawing.Image)
        Me.mnuSearchSettings.Name = "mnuSearchSettings"
        Me.mnuSearchSettings.Size = New System.Drawing.Size(186, 22)
        Me.mnuSearchSettings.Text = "Hakunäytöt..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(183, 6)
        '
        'mnuSellers
        '
        Me.mnuSellers.Image = CType(resources.GetObject("mnuSellers.Image"), System.Drawing.Image)
        Me.mnuSellers.Name = "mnuSellers"
        Me.mnuSellers.Size = New System.Drawing.Size(186, 22)
        Me.mnuSellers.Text = "Myyjät..."
        '
        'mnuPersons
        '
        Me.mnuPersons.Image = CType(resources.GetObject("mnuPersons.Image"), System.Drawing.Image)
        Me.mnuPersons.Name = "mnuPersons"
        Me.mnuPersons.Size = New System.Drawing.Size(186, 22)
        Me.mnuPersons.Text = "Henkilöt..."
        Me.mnuPersons.Visible = False
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(183, 6)
        Me.ToolStripSeparator9.Visible = False
        '
        'mnuProductGroups
        '
        Me.mnuProductGroups.Image = CType(resources.GetObject("mnuProductGroups.Image"), System.Drawing.Image)
        Me.mnuProductGroups.Name = "mnuProductGroups"
        Me.mnuProductGroups.Size = New System.Drawing.Size(186, 22)
        Me.mnuProductGroups.Text = "Tuoteryhmät..."
        Me.mnuProductGroups.Visible = False
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(183, 6)
        '
        'mnuMemberTypes
        '
        Me.mnuMemberTypes.Image = CType(resources.GetObject("mnuMemberTypes.Image"), System.Drawing.Image)
        Me.mnuMemberTypes.Name = "mnuMemberTypes"
        Me.mnuMemberTypes.Size = New System.Drawing.Size(186, 22)
        Me.mnuMemberTypes.Text = "Jäsentyypit..."
        '
        'mnuMemberAgeGroups
        '
        Me.mnuMemberAgeGroups.Image = CType(resources.GetObject("mnuMemberAgeGroups.Image"), System.Drawing.Image)
        Me.mnuMemberAgeGroups.Name = "mnuMemberAgeGroups"
        Me.mnuMemberAgeGroups.Size = New System.Drawing.Size(186, 22)
        Me.mnuMemberAgeGroups.Text = "Ikäluokat..."
        '
        'mnuMainHelp
        '
        Me.mnuMainHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAboutProgram, Me.mnuUserManual, Me.mnuChangeHistory, Me.ToolStripSeparator6, Me.mnuEula, Me.mnuWww})
        Me.mnuMainHelp.Image = CType(resources.GetObject("mnuMainHelp.Image"), System.Drawing.Image)
        Me.mnuMainHelp.Name = "mnuMainHelp"
        Me.mnuMainHelp.Size = New System.Drawing.Size(60, 20)
        Me.mnuMainHelp.Text = "Ohje"
        '
        'mnuAboutProgram
        '
        Me.mnuAboutProgram.Image = CType(resources.GetObject("mnuAboutProgram.Image"), System.Drawing.Image)
        Me.mnuAboutProgram.Name = "mnuAboutProgram"
        Me.mnuAboutProgram.Size = New System.Drawing.Size(310, 22)
        Me.mnuAboutProgram.Text = "Tietoja ohjelmasta..."
        '
        'mnuUserManual
        '
        Me.mnuUserManual.Image = CType(resources.GetObject("mnuUserManual.Image"), System.Drawing.Image)
        Me.mnuUserManual.Name = "mnuUserManual"
        Me.mnuUserManual.Size = New System.Drawing.Size(310, 22)
        Me.mnuUserManual.Text = "Käyttäjän käsikirja"
        '
        'mnuChangeHistory
        '
        Me.mnuChangeHistory.Image = CType(resources.GetObject("mnuChangeHistory.Image"), System.Drawing.Image)
        Me.mnuChangeHistory.Name = "mnuChangeHistory"
        Me.mnuChangeHistory.Size = New System.Drawing.Size(310, 22)
        Me.mnuChangeHistory.Text = "Muutoshistoria"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(307, 6)
        '
        'mnuEula
        '
        Me.mnuEula.Image = CType(resources.GetObject("mnuEula.Image"), System.Drawing.Image)
        Me.mnuEula.Name = "mnuEula"
        Me.mnuEula.Size = New System.Drawing.Size(310, 22)
        Me.mnuEula.Text = "Loppukäyttäjän käyttöoikeussopimus (EULA)"
        '
        'mnuWww
        '
        Me.mnuWww.Image = CType(resources.GetObject("mnuWww.Image"), System.Drawing.Image)
        Me.mnuWww.Name = "mnuWww"
        Me.mnuWww.Size = New System.Drawing.Size(310, 22)
        Me.mnuWww.Text = "www.solveza.com"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnSalesOrders)
        Me.GroupBox3.Location = New System.Drawing.Point(324, 27)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(151, 100)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        '
        'lnkGdpr
        '
        Me.lnkGdpr.AutoSize = True
        Me.lnkGdpr.Location = New System.Drawing.Point(87, 134)
        Me.lnkGdpr.Name = "lnkGdpr"
        Me.lnkGdpr.Size = New System.Drawing.Size(332, 13)
        Me.lnkGdpr.TabIndex = 6
        Me.lnkGdpr.TabStop = True
        Me.lnkGdpr.Text = "Ohjeet miten toteutat käytännössä GDPR:n vaatimukset yrityksessäsi"
        '
        'fSolvezaMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 208)
        Me.Controls.Add(Me.lnkGdpr)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnCloseProgram)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "fSolvezaMain"
        Me.Tag = ""
        Me.Text = "Solveza"
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox4, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.btnCloseProgram, 0)
        Me.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.Controls.SetChildIndex(Me.lnkGdpr, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnProducts As System.Windows.Forms.Button
    Friend WithEvents btnMembers As System.Windows.Forms.Button
    Friend WithEvents btnCustomers As System.Windows.Forms.Button
    Friend WithEvents btnSalesOrders As System.Windows.Forms.Button
    Friend WithEvents btnInvoices As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCloseProgram As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuMainProgram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMainSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMainHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCloseProgram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCustomers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProducts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMembers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSalesOrders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGeneralSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCompanySettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEinvoiceSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAccounts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrintSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOwnReportsSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSearchSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSellers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProductGroups As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAboutProgram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUserManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChangeHistory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEula As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWww As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInvoices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPersons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFunctions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBackup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBackupDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRestoreDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuInstallBarcodes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCheckLicense As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMemberTypes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMemberAgeGroups As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnContracts As System.Windows.Forms.Button
    Friend WithEvents mnuContracts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnMemberInvoicing As System.Windows.Forms.Button
    Friend WithEvents mnuMemberInvoicing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOrderWebShop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOrderLicense As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lnkGdpr As System.Windows.Forms.LinkLabel
End Class

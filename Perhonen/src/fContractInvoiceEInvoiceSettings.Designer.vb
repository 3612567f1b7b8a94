<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fContractInvoiceEInvoiceSettings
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fContractInvoiceEInvoiceSettings))
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lblCompanyName = New System.Windows.Forms.Label()
        Me.txtCustomerEInvoiceName = New System.Windows.Forms.TextBox()
        Me.txtCustomerEInvoiceStreetAddress = New System.Windows.Forms.TextBox()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.txtCustomerEInvoicePostalCode = New System.Windows.Forms.TextBox()
        Me.lblPostoffice = New System.Windows.Forms.Label()
        Me.lblBankName = New System.Windows.Forms.Label()
        Me.txtCustomerEInvoiceBankAccountBankName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCustomerEInvoiceBankAccountIBAN = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCustomerEInvoiceBankAccountBic = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCustomerEInvoiceVatRegistrationNumber = New System.Windows.Forms.TextBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.txtCustomerEInvoiceCity = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCustomerEInvoiceOVT = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCustomerEInvoiceOperator = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnCustomerEInvoiceInformation = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnCompanyEInvoiceInformation = New System.Windows.Forms.Button()
        Me.txtCompanyEInvoiceOperator = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCompanyEInvoiceOVT = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCompanyEInvoiceCity = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCompanyEInvoiceVatRegistrationNumber = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtCompanyEInvoicePostalCode = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCompanyEInvoiceStreetAddress = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtCompanyEInvoiceBankAccountBic = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtCompanyEInvoiceBankAccountIBAN = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtCompanyEInvoiceBankAccountBankName = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtCompanyEInvoiceName = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.tCustomerEInvoiceToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkCompanyVatObligated = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(564, 328)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 130
        Me.btnSave.Text = "Tallenna"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lblCompanyName
        '
        Me.lblCompanyName.AutoSize = True
        Me.lblCompanyName.Location = New System.Drawing.Point(93, 22)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(27, 13)
        Me.lblCompanyName.TabIndex = 6
        Me.lblCompanyName.Text = "Nimi"
        Me.lblCompanyName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCustomerEInvoiceName
        '
        Me.txtCustomerEInvoiceName.Location = New System.Drawing.Point(126, 19)
        Me.txtCustomerEInvoiceName.Name = "txtCustomerEInvoiceName"
        Me.txtCustomerEInvoiceName.Size = New System.Drawing.Size(206, 20)
        Me.txtCustomerEInvoiceName.TabIndex = 0
        Me.txtCustomerEInvoiceName.Tag = "[Invoice.CustomerEInvoiceName]"
        '
        'txtCustomerEInvoiceStreetAddress
        '
        Me.txtCustomerEInvoiceStreetAddress.Location = New System.Drawing.Point(126, 45)
        Me.txtCustomerEInvoiceStreetAddress.Name = "txtCustomerEInvoiceStreetAddress"
        Me.txtCustomerEInvoiceStreetAddress.Size = New System.Drawing.Size(206, 20)
        Me.txtCustomerEInvoiceStreetAddress.TabIndex = 1
        Me.txtCustomerEInvoiceStreetAddress.Tag = "[Invoice.CustomerEInvoiceStreetAddress]"
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Location = New System.Drawing.Point(65, 48)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(55, 13)
        Me.lblAddress.TabIndex = 8
        Me.lblAddress.Text = "Lähiosoite"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCustomerEInvoicePostalCode
        '
        Me.txtCustomerEInvoicePostalCode.Location = New System.Drawing.Point(126, 71)
        Me.txtCustomerEInvoicePostalCode.Name = "txtCustomerEInvoicePostalCode"
        Me.txtCustomerEInvoicePostalCode.Size = New System.Drawing.Size(206, 20)
        Me.txtCustomerEInvoicePostalCode.TabIndex = 2
        Me.txtCustomerEInvoicePostalCode.Tag = "[Invoice.CustomerEInvoicePostalCode]"
        '
        'lblPostoffice
        '
        Me.lblPostoffice.AutoSize = True
        Me.lblPostoffice.Location = New System.Drawing.Point(52, 74)
        Me.lblPostoffice.Name = "lblPostoffice"
        Me.lblPostoffice.Size = New System.Drawing.Size(65, 13)
        Me.lblPostoffice.TabIndex = 10
        Me.lblPostoffice.Text = "Postinumero"
        Me.lblPostoffice.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblBankName
        '
        Me.lblBankName.AutoSize = True
        Me.lblBankName.Location = New System.Drawing.Point(80, 206)
        Me.lblBankName.Name = "lblBankName"
        Me.lblBankName.Size = New System.Drawing.Size(40, 13)
        Me.lblBankName.TabIndex = 6
        Me.lblBankName.Text = "Pankki"
        Me.lblBankName.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblBankName.Visible = False
        '
        'txtCustomerEInvoiceBankAccountBankName
        '
        Me.txtCustomerEInvoiceBankAccountBankName.Location = New System.Drawing.Point(126, 203)
        Me.txtCustomerEInvoiceBankAccountBankName.Name = "txtCustomerEInvoiceBankAccountBankName"
        Me.txtCustomerEInvoiceBankAccountBankName.Size = New System.Drawing.Size(206, 20)
        Me.txtCustomerEInvoiceBankAccountBankName.TabIndex = 6
        Me.txtCustomerEInvoiceBankAccountBankName.Tag = "[Invoice.CustomerEInvoiceBankAccountBankName]"
        Me.txtCustomerEInvoiceBankAccountBankName.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(88, 232)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "IBAN"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label1.Visible = False
        '
        'txtCustomerEInvoiceBankAccountIBAN
        '
        Me.txtCustomerEInvoiceBankAccountIBAN.Location = New System.Drawing.Point(126, 229)
        Me.txtCustomerEInvoiceBankAccountIBAN.Name = "txtCustomerEInvoiceBankAccountIBAN"
        Me.txtCustomerEInvoiceBankAccountIBAN.Size = New System.Drawing.Size(206, 20)
        Me.txtCustomerEInvoiceBankAccountIBAN.TabIndex = 7
        Me.txtCustomerEInvoiceBankAccountIBAN.Tag = "[Invoice.CustomerEInvoiceBankAccountIBAN]"
        Me.txtCustomerEInvoiceBankAccountIBAN.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(96, 258)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label3.Size = New System.Drawing.Size(24, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "BIC"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label3.Visible = False
        '
        'txtCustomerEInvoiceBankAccountBic
        '
        Me.txtCustomerEInvoiceBankAccountBic.Location = New System.Drawing.Point(126, 255)
        Me.txtCustomerEInvoiceBankAccountBic.Name = "txtCustomerEInvoiceBankAccountBic"
        Me.txtCustomerEInvoiceBankAccountBic.Size = New System.Drawing.Size(206, 20)
        Me.txtCustomerEInvoiceBankAccountBic.TabIndex = 8
        Me.txtCustomerEInvoiceBankAccountBic.Tag = "[Invoice.CustomerEInvoiceBankAccountBic]"
        Me.txtCustomerEInvoiceBankAccountBic.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(71, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Y-tunnus"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCustomerEInvoiceVatRegistrationNumber
        '
        Me.txtCustomerEInvoiceVatRegistrationNumber.Location = New System.Drawing.Point(126, 124)
        Me.txtCustomerEInvoiceVatRegistrationNumber.Name = "txtCustomerEInvoiceVatRegistrationNumber"
        Me.txtCustomerEInvoiceVatRegistrationNumber.Size = New System.Drawing.Size(206, 20)
        Me.txtCustomerEInvoiceVatRegistrationNumber.TabIndex = 3
        Me.txtCustomerEInvoiceVatRegistrationNumber.Tag = "[Invoice.CustomerEInvoiceVatRegistrationNumber]"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(645, 328)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 131
        Me.btnClose.Text = "Sulje"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'txtCustomerEInvoiceCity
        '
        Me.txtCustomerEInvoiceCity.Location = New System.Drawing.Point(126, 97)
        Me.txtCustomerEInvoiceCity.Name = "txtCustomerEInvoiceCity"
        Me.txtCustomerEInvoiceCity.Size = New System.Drawing.Size(206, 20)
        Me.txtCustomerEInvoiceCity.TabIndex = 3
        Me.txtCustomerEInvoiceCity.Tag = "[Invoice.CustomerEInvoiceCity]"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(37, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 103
        Me.Label5.Text = "Postitoimipaikka"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCustomerEInvoiceOVT
        '
        Me.txtCustomerEInvoiceOVT.Location = New System.Drawing.Point(126, 150)
        Me.txtCustomerEInvoiceOVT.Name = "txtCustomerEInvoiceOVT"
        Me.txtCustomerEInvoiceOVT.Size = New System.Drawing.Size(206, 20)
        Me.txtCustomerEInvoiceOVT.TabIndex = 4
        Me.txtCustomerEInvoiceOVT.Tag = "[Invoice.CustomerEInvoiceOVT]"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(50, 153)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 105
        Me.Label2.Text = "e-laskuosoite"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCustomerEInvoiceOperator
        '
        Me.txtCustomerEInvoiceOperator.Location = New System.Drawing.Point(126, 176)
        Me.txtCustomerEInvoiceOperator.Name = "txtCustomerEInvoiceOperator"
        Me.txtCustomerEInvoiceOperator.Size = New System.Drawing.Size(206, 20)
        Me.txtCustomerEInvoiceOperator.TabIndex = 5
        Me.txtCustomerEInvoiceOperator.Tag = "[Invoice.CustomerEInvoiceOperator]"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(29, 179)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 13)
        Me.Label6.TabIndex = 107
        Me.Label6.Text = "e-laskuoperaattori"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtCustomerEInvoiceName)
        Me.GroupBox1.Controls.Add(Me.btnCustomerEInvoiceInformation)
        Me.GroupBox1.Controls.Add(Me.txtCustomerEInvoiceOperator)
        Me.GroupBox1.Controls.Add(Me.lblCompanyName)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lblBankName)
        Me.GroupBox1.Controls.Add(Me.txtCustomerEInvoiceOVT)
        Me.GroupBox1.Controls.Add(Me.txtCustomerEInvoiceBankAccountBankName)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtCustomerEInvoiceCity)
        Me.GroupBox1.Controls.Add(Me.txtCustomerEInvoiceBankAccountIBAN)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtCustomerEInvoiceBankAccountBic)
        Me.GroupBox1.Controls.Add(Me.txtCustomerEInvoiceVatRegistrationNumber)
        Me.GroupBox1.Controls.Add(Me.lblAddress)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtCustomerEInvoiceStreetAddress)
        Me.GroupBox1.Controls.Add(Me.txtCustomerEInvoicePostalCode)
        Me.GroupBox1.Controls.Add(Me.lblPostoffice)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(338, 310)
        Me.GroupBox1.TabIndex = 108
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Laskutusasiakkaan verkkolaskutustiedot"
        '
        'btnCustomerEInvoiceInformation
        '
        Me.btnCustomerEInvoiceInformation.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnCustomerEInvoiceInformation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnCustomerEInvoiceInformation.Image = My.Resources.Resources.e_invoice
        Me.btnCustomerEInvoiceInformation.Location = New System.Drawing.Point(6, 19)
        Me.btnCustomerEInvoiceInformation.Name = "btnCustomerEInvoiceInformation"
        Me.btnCustomerEInvoiceInformation.Size = New System.Drawing.Size(27, 24)
        Me.btnCustomerEInvoiceInformation.TabIndex = 108
        Me.btnCustomerEInvoiceInformation.TabStop = False
        Me.tCustomerEInvoiceToolTip.SetToolTip(Me.btnCustomerEInvoiceInformation, "Muokkaa asiakkaan oletusverkkolaskuasetuksia")
        Me.btnCustomerEInvoiceInformation.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkCompanyVatObligated)
        Me.GroupBox2.Controls.Add(Me.btnCompanyEInvoiceInformation)
        Me.GroupBox2.Controls.Add(Me.txtCompanyEInvoiceOperator)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtCompanyEInvoiceOVT)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtCompanyEInvoiceCity)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtCompanyEInvoiceVatRegistrationNumber)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtCompanyEInvoicePostalCode)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.txtCompanyEInvoiceStreetAddress)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txtCompanyEInvoiceBankAccountBic)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.txtCompanyEInvoiceBankAccountIBAN)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txtCompanyEInvoiceBankAccountBankName)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txtCompanyEInvoiceName)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Location = New System.Drawing.Point(367, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(353, 310)
        Me.GroupBox2.TabIndex = 109
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Yrityksen verkkolaskutustiedot"
        '
        'btnCompanyEInvoiceInformation
        '
        Me.btnCompanyEInvoiceInformation.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnCompanyEInvoiceInformation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnCompanyEInvoiceInformation.Image = My.Resources.Resources.e_invoice
        Me.btnCompanyEInvoiceInformation.Location = New System.Drawing.Point(6, 19)
        Me.btnCompanyEInvoiceInformation.Name = "btnCompanyEInvoiceInformation"
        Me.btnCompanyEInvoiceInformation.Size = New System.Drawing.Size(27, 24)
        Me.btnCompanyEInvoiceInformation.TabIndex = 132
        Me.btnCompanyEInvoiceInformation.TabStop = False
        Me.tCustomerEInvoiceToolTip.SetToolTip(Me.btnCompanyEInvoiceInformation, "Muokkaa yrityksen oletusverkkolaskuasetuksia")
        Me.btnCompanyEInvoiceInformation.UseVisualStyleBackColor = False
        '
        'txtCompanyEInvoiceOperator
        '
        Me.txtCompanyEInvoiceOperator.Location = New System.Drawing.Point(141, 176)
        Me.txtCompanyEInvoiceOperator.Name = "txtCompanyEInvoiceOperator"
        Me.txtCompanyEInvoiceOperator.Size = New System.Drawing.Size(206, 20)
        Me.txtCompanyEInvoiceOperator.TabIndex = 114
        Me.txtCompanyEInvoiceOperator.Tag = "[Invoice.CompanyEInvoiceOperator]"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(44, 179)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(91, 13)
        Me.Label7.TabIndex = 127
        Me.Label7.Text = "e-laskuoperaattori"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCompanyEInvoiceOVT
        '
        Me.txtCompanyEInvoiceOVT.Location = New System.Drawing.Point(141, 150)
        Me.txtCompanyEInvoiceOVT.Name = "txtCompanyEInvoiceOVT"
        Me.txtCompanyEInvoiceOVT.Size = New System.Drawing.Size(206, 20)
        Me.txtCompanyEInvoiceOVT.TabIndex = 113
        Me.txtCompanyEInvoiceOVT.Tag = "[Invoice.CompanyEInvoiceOVT]"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(66, 153)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 13)
        Me.Label8.TabIndex = 126
        Me.Label8.Text = "e-laskuosoite"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCompanyEInvoiceCity
        '
        Me.txtCompanyEInvoiceCity.Location = New System.Drawing.Point(141, 97)
        Me.txtCompanyEInvoiceCity.Name = "txtCompanyEInvoiceCity"
        Me.txtCompanyEInvoiceCity.Size = New System.Drawing.Size(206, 20)
        Me.txtCompanyEInvoiceCity.TabIndex = 111
        Me.txtCompanyEInvoiceCity.Tag = "[Invoice.CompanyEInvoiceCity]"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(52, 100)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 13)
        Me.Label9.TabIndex = 125
        Me.Label9.Text = "Postitoimipaikka"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCompanyEInvoiceVatRegistrationNumber
        '
        Me.txtCompanyEInvoiceVatRegistrationNumber.Location = New System.Drawing.Point(141, 124)
        Me.txtCompanyEInvoiceVatRegistrationNumber.Name = "txtCompanyEInvoiceVatRegistrationNumber"
        Me.txtCompanyEInvoiceVatRegistrationNumber.Size = New System.Drawing.Size(206, 20)
        Me.txtCompanyEInvoiceVatRegistrationNumber.TabIndex = 112
        Me.txtCompanyEInvoiceVatRegistrationNumber.Tag = "[Invoice.CompanyEInvoiceVatRegistrationNumber]"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(86, 127)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 13)
        Me.Label10.TabIndex = 124
        Me.Label10.Text = "Y-tunnus"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCompanyEInvoicePostalCode
        '
        Me.txtCompanyEInvoicePostalCode.Location = New System.Drawing.Point(141, 71)
        Me.txtCompanyEInvoicePostalCode.Name = "txtCompanyEInvoicePostalCode"
        Me.txtCompanyEInvoicePostalCode.Size = New System.Drawing.Size(206, 20)
        Me.txtCompanyEInvoicePostalCode.TabIndex = 110
        Me.txtCompanyEInvoicePostalCode.Tag = "[Invoice.CompanyEInvoicePostalCode]"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(67, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 13)
        Me.Label11.TabIndex = 123
        Me.Label11.Text = "Postinumero"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCompanyEInvoiceStreetAddress
        '
        Me.txtCompanyEInvoiceStreetAddress.Location = New System.Drawing.Point(141, 45)
        Me.txtCompanyEInvoiceStreetAddress.Name = "txtCompanyEInvoiceStreetAddress"
        Me.txtCompanyEInvoiceStreetAddress.Size = New System.Drawing.Size(206, 20)
        Me.txtCompanyEInvoiceStreetAddress.TabIndex = 109
        Me.txtCompanyEInvoiceStreetAddress.Tag = "[Invoice.CompanyEInvoiceStreetAddress]"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(80, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 13)
        Me.Label12.TabIndex = 121
        Me.Label12.Text = "Lähiosoite"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCompanyEInvoiceBankAccountBic
        '
        Me.txtCompanyEInvoiceBankAccountBic.Location = New System.Drawing.Point(141, 255)
        Me.txtCompanyEInvoiceBankAccountBic.Name = "txtCompanyEInvoiceBankAccountBic"
        Me.txtCompanyEInvoiceBankAccountBic.Size = New System.Drawing.Size(206, 20)
        Me.txtCompanyEInvoiceBankAccountBic.TabIndex = 122
        Me.txtCompanyEInvoiceBankAccountBic.Tag = "[Invoice.CompanyEInvoiceBankAccountBic]"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(111, 258)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label13.Size = New System.Drawing.Size(24, 13)
        Me.Label13.TabIndex = 115
        Me.Label13.Text = "BIC"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCompanyEInvoiceBankAccountIBAN
        '
        Me.txtCompanyEInvoiceBankAccountIBAN.Location = New System.Drawing.Point(141, 229)
        Me.txtCompanyEInvoiceBankAccountIBAN.Name = "txtCompanyEInvoiceBankAccountIBAN"
        Me.txtCompanyEInvoiceBankAccountIBAN.Size = New System.Drawing.Size(206, 20)
        Me.txtCompanyEInvoiceBankAccountIBAN.TabIndex = 120
        Me.txtCompanyEInvoiceBankAccountIBAN.Tag = "[Invoice.CompanyEInvoiceBankAccountIBAN]"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(103, 232)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 13)
        Me.Label14.TabIndex = 117
        Me.Label14.Text = "IBAN"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCompanyEInvoiceBankAccountBankName
        '
        Me.txtCompanyEInvoiceBankAccountBankName.Location = New System.Drawing.Point(141, 203)
        Me.txtCompanyEInvoiceBankAccountBankName.Name = "txtCompanyEInvoiceBankAccountBankName"
        Me.txtCompanyEInvoiceBankAccountBankName.Size = New System.Drawing.Size(206, 20)
        Me.txtCompanyEInvoiceBankAccountBankName.TabIndex = 116
        Me.txtCompanyEInvoiceBankAccountBankName.Tag = "[Invoice.CompanyEInvoiceBankAccountBankName]"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(95, 206)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 13)
        Me.Label15.TabIndex = 118
        Me.Label15.Text = "Pankki"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCompanyEInvoiceName
        '
        Me.txtCompanyEInvoiceName.Location = New System.Drawing.Point(141, 19)
        Me.txtCompanyEInvoiceName.Name = "txtCompanyEInvoiceName"
        Me.txtCompanyEInvoiceName.Size = New System.Drawing.Size(206, 20)
        Me.txtCompanyEInvoiceName.TabIndex = 108
        Me.txtCompanyEInvoiceName.Tag = "[Invoice.CompanyEInvoiceName]"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(108, 22)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(27, 13)
        Me.Label16.TabIndex = 119
        Me.Label16.Text = "Nimi"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkCompanyVatObligated
        '
        Me.chkCompanyVatObligated.AutoSize = True
        Me.chkCompanyVatObligated.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCompanyVatObligated.Location = New System.Drawing.Point(56, 281)
        Me.chkCompanyVatObligated.Name = "chkCompanyVatObligated"
        Me.chkCompanyVatObligated.Size = New System.Drawing.Size(99, 17)
        Me.chkCompanyVatObligated.TabIndex = 133
        Me.chkCompanyVatObligated.Tag = "[Invoice.CompanyEInvoiceVatObligated]"
        Me.chkCompanyVatObligated.Text = "ALV-velvollinen"
        Me.chkCompanyVatObligated.UseVisualStyleBackColor = True
        '
        'fContractInvoiceEInvoiceSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(728, 363)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(734, 391)
        Me.Name = "fInvoiceEInvoiceSettings"
        Me.Text = "Laskulle asetetut verkkolaskutiedot"
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents txtCustomerEInvoiceName As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerEInvoiceStreetAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents txtCustomerEInvoicePostalCode As System.Windows.Forms.TextBox
    Friend WithEvents lblPostoffice As System.Windows.Forms.Label
    Friend WithEvents lblBankName As System.Windows.Forms.Label
    Friend WithEvents txtCustomerEInvoiceBankAccountBankName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCustomerEInvoiceBankAccountIBAN As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCustomerEInvoiceBankAccountBic As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCustomerEInvoiceVatRegistrationNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents txtCustomerEInvoiceCity As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCustomerEInvoiceOVT As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCustomerEInvoiceOperator As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCompanyEInvoiceOperator As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyEInvoiceOVT As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyEInvoiceCity As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyEInvoiceVatRegistrationNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyEInvoicePostalCode As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyEInvoiceStreetAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyEInvoiceBankAccountBic As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyEInvoiceBankAccountIBAN As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyEInvoiceBankAccountBankName As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyEInvoiceName As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnCustomerEInvoiceInformation As System.Windows.Forms.Button
    Friend WithEvents tCustomerEInvoiceToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents btnCompanyEInvoiceInformation As System.Windows.Forms.Button
    Friend WithEvents chkCompanyVatObligated As System.Windows.Forms.CheckBox
End Class

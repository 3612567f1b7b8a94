<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fSettings))
        Me.txtReclamationTime = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCurrency = New System.Windows.Forms.TextBox()
        Me.cmbRounding = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.comDecimalAmount = New System.Windows.Forms.ComboBox()
        Me.txtMiminumInvoiceNumber = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkPricesIncludeTax = New System.Windows.Forms.CheckBox()
        Me.txtDefaultTaxRate = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.comInvoiceMethod = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.comDeliveryMethod = New System.Windows.Forms.ComboBox()
        Me.comDeliveryTerm = New System.Windows.Forms.ComboBox()
        Me.comPaymentTerm = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbLanguages = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Cachedopeninvoices1 = New Report.Cachedopeninvoices()
        Me.txtPenaltyInterest = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Cachedopeninvoices2 = New Report.Cachedopeninvoices()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtPenaltyInterestAccount = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtCollectionCost = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtCollectionAccount = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtCollectionMessage = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtBankDelayDays = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtReclamationTime
        '
        Me.txtReclamationTime.Location = New System.Drawing.Point(117, 9)
        Me.txtReclamationTime.Name = "txtReclamationTime"
        Me.txtReclamationTime.Size = New System.Drawing.Size(121, 20)
        Me.txtReclamationTime.TabIndex = 4
        Me.txtReclamationTime.Text = "7 pv"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(30, 12)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(81, 13)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "Huomautusaika"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(312, 475)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 78
        Me.btnClose.Text = "Sulje"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(65, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Valuutta"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCurrency
        '
        Me.txtCurrency.Location = New System.Drawing.Point(119, 35)
        Me.txtCurrency.Name = "txtCurrency"
        Me.txtCurrency.Size = New System.Drawing.Size(36, 20)
        Me.txtCurrency.TabIndex = 6
        Me.txtCurrency.Text = "EUR"
        '
        'cmbRounding
        '
        Me.cmbRounding.FormattingEnabled = True
        Me.cmbRounding.Location = New System.Drawing.Point(216, 35)
        Me.cmbRounding.Name = "cmbRounding"
        Me.cmbRounding.Size = New System.Drawing.Size(78, 21)
        Me.cmbRounding.TabIndex = 6
        Me.cmbRounding.TabStop = False
        Me.cmbRounding.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(162, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Pyöristys"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label2.Visible = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(222, 475)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 77
        Me.btnSave.Text = "Tallenna"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.comDecimalAmount)
        Me.GroupBox1.Controls.Add(Me.txtMiminumInvoiceNumber)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.chkPricesIncludeTax)
        Me.GroupBox1.Controls.Add(Me.txtDefaultTaxRate)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.comInvoiceMethod)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.comDeliveryMethod)
        Me.GroupBox1.Controls.Add(Me.comDeliveryTerm)
        Me.GroupBox1.Controls.Add(Me.comPaymentTerm)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(14, 293)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(286, 176)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Oletusarvot"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(1, 152)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 13)
        Me.Label17.TabIndex = 41
        Me.Label17.Text = "Desimaalien määrä"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'comDecimalAmount
        '
        Me.comDecimalAmount.FormattingEnabled = True
        Me.comDecimalAmount.Items.AddRange(New Object() {"2", "3", "4"})
        Me.comDecimalAmount.Location = New System.Drawing.Point(103, 149)
        Me.comDecimalAmount.Name = "comDecimalAmount"
        Me.comDecimalAmount.Size = New System.Drawing.Size(174, 21)
        Me.comDecimalAmount.TabIndex = 40
        Me.comDecimalAmount.Tag = ""
        '
        'txtMiminumInvoiceNumber
        '
        Me.txtMiminumInvoiceNumber.Location = New System.Drawing.Point(103, 123)
        Me.txtMiminumInvoiceNumber.Name = "txtMiminumInvoiceNumber"
        Me.txtMiminumInvoiceNumber.Size = New System.Drawing.Size(174, 20)
        Me.txtMiminumInvoiceNumber.TabIndex = 39
        Me.txtMiminumInvoiceNumber.Text = "1001"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 126)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 13)
        Me.Label10.TabIndex = 38
        Me.Label10.Text = "Min. laskunumero"
        '
        'chkPricesIncludeTax
        '
        Me.chkPricesIncludeTax.AutoSize = True
        Me.chkPricesIncludeTax.Location = New System.Drawing.Point(145, 103)
        Me.chkPricesIncludeTax.Name = "chkPricesIncludeTax"
        Me.chkPricesIncludeTax.Size = New System.Drawing.Size(126, 17)
        Me.chkPricesIncludeTax.TabIndex = 13
        Me.chkPricesIncludeTax.Tag = ""
        Me.chkPricesIncludeTax.Text = "à-hinta sisältää veron"
        Me.chkPricesIncludeTax.UseVisualStyleBackColor = True
        '
        'txtDefaultTaxRate
        '
        Me.txtDefaultTaxRate.Location = New System.Drawing.Point(103, 101)
        Me.txtDefaultTaxRate.Name = "txtDefaultTaxRate"
        Me.txtDefaultTaxRate.Size = New System.Drawing.Size(36, 20)
        Me.txtDefaultTaxRate.TabIndex = 12
        Me.txtDefaultTaxRate.Text = "24"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(28, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "Veroprosentti"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(26, 81)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Laskutustapa"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'comInvoiceMethod
        '
        Me.comInvoiceMethod.FormattingEnabled = True
        Me.comInvoiceMethod.Location = New System.Drawing.Point(103, 78)
        Me.comInvoiceMethod.Name = "comInvoiceMethod"
        Me.comInvoiceMethod.Size = New System.Drawing.Size(174, 21)
        Me.comInvoiceMethod.TabIndex = 11
        Me.comInvoiceMethod.Tag = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(30, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Toimitusehto"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(30, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Toimitustapa"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'comDeliveryMethod
        '
        Me.comDeliveryMethod.FormattingEnabled = True
        Me.comDeliveryMethod.Location = New System.Drawing.Point(103, 36)
        Me.comDeliveryMethod.Name = "comDeliveryMethod"
        Me.comDeliveryMethod.Size = New System.Drawing.Size(174, 21)
        Me.comDeliveryMethod.TabIndex = 9
        Me.comDeliveryMethod.Tag = ""
        '
        'comDeliveryTerm
        '
        Me.comDeliveryTerm.FormattingEnabled = True
        Me.comDeliveryTerm.Location = New System.Drawing.Point(103, 57)
        Me.comDeliveryTerm.Name = "comDeliveryTerm"
        Me.comDeliveryTerm.Size = New System.Drawing.Size(174, 21)
        Me.comDeliveryTerm.TabIndex = 10
        Me.comDeliveryTerm.Tag = ""
        '
        'comPaymentTerm
        '
        Me.comPaymentTerm.FormattingEnabled = True
        Me.comPaymentTerm.Location = New System.Drawing.Point(103, 15)
        Me.comPaymentTerm.Name = "comPaymentTerm"
        Me.comPaymentTerm.Size = New System.Drawing.Size(174, 21)
        Me.comPaymentTerm.TabIndex = 8
        Me.comPaymentTerm.Tag = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(37, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Maksuehto"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbLanguages
        '
        Me.cmbLanguages.FormattingEnabled = True
        Me.cmbLanguages.Location = New System.Drawing.Point(119, 56)
        Me.cmbLanguages.Name = "cmbLanguages"
        Me.cmbLanguages.Size = New System.Drawing.Size(121, 21)
        Me.cmbLanguages.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(85, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(26, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Kieli"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPenaltyInterest
        '
        Me.txtPenaltyInterest.Location = New System.Drawing.Point(103, 17)
        Me.txtPenaltyInterest.Name = "txtPenaltyInterest"
        Me.txtPenaltyInterest.Size = New System.Drawing.Size(121, 20)
        Me.txtPenaltyInterest.TabIndex = 5
        Me.txtPenaltyInterest.Text = "10 %"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(14, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 13)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Viivästyskorko%"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(77, 46)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(20, 13)
        Me.Label11.TabIndex = 79
        Me.Label11.Text = "Tili"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPenaltyInterestAccount
        '
        Me.txtPenaltyInterestAccount.Location = New System.Drawing.Point(103, 43)
        Me.txtPenaltyInterestAccount.Name = "txtPenaltyInterestAccount"
        Me.txtPenaltyInterestAccount.Size = New System.Drawing.Size(121, 20)
        Me.txtPenaltyInterestAccount.TabIndex = 80
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtCollectionCost)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txtCollectionAccount)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txtCollectionMessage)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Location = New System.Drawing.Point(14, 193)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(370, 94)
        Me.GroupBox2.TabIndex = 81
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Perintäkulut"
        '
        'txtCollectionCost
        '
        Me.txtCollectionCost.Location = New System.Drawing.Point(104, 39)
        Me.txtCollectionCost.Name = "txtCollectionCost"
        Me.txtCollectionCost.Size = New System.Drawing.Size(120, 20)
        Me.txtCollectionCost.TabIndex = 85
        Me.txtCollectionCost.Text = "5,00"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(59, 42)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(39, 13)
        Me.Label14.TabIndex = 86
        Me.Label14.Text = "à-hinta"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCollectionAccount
        '
        Me.txtCollectionAccount.Location = New System.Drawing.Point(103, 65)
        Me.txtCollectionAccount.Name = "txtCollectionAccount"
        Me.txtCollectionAccount.Size = New System.Drawing.Size(121, 20)
        Me.txtCollectionAccount.TabIndex = 84
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(77, 68)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(20, 13)
        Me.Label12.TabIndex = 83
        Me.Label12.Text = "Tili"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCollectionMessage
        '
        Me.txtCollectionMessage.Location = New System.Drawing.Point(104, 13)
        Me.txtCollectionMessage.Name = "txtCollectionMessage"
        Me.txtCollectionMessage.Size = New System.Drawing.Size(264, 20)
        Me.txtCollectionMessage.TabIndex = 81
        Me.txtCollectionMessage.Text = "Maksukehoituksen tulostus"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(64, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 13)
        Me.Label13.TabIndex = 82
        Me.Label13.Text = "Selite"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtBankDelayDays)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.txtPenaltyInterest)
        Me.GroupBox3.Controls.Add(Me.txtPenaltyInterestAccount)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Location = New System.Drawing.Point(14, 83)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(369, 104)
        Me.GroupBox3.TabIndex = 82
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Viivästyskorko"
        '
        'txtBankDelayDays
        '
        Me.txtBankDelayDays.Location = New System.Drawing.Point(103, 67)
        Me.txtBankDelayDays.Name = "txtBankDelayDays"
        Me.txtBankDelayDays.Size = New System.Drawing.Size(121, 20)
        Me.txtBankDelayDays.TabIndex = 82
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(7, 70)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 13)
        Me.Label16.TabIndex = 81
        Me.Label16.Text = "Pankkiviivepäiviä"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(395, 507)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmbLanguages)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.cmbRounding)
        Me.Controls.Add(Me.txtCurrency)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtReclamationTime)
        Me.Controls.Add(Me.Label15)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(306, 322)
        Me.Name = "fSettings"
        Me.Text = "Yleiset asetukset"
        Me.Controls.SetChildIndex(Me.Label15, 0)
        Me.Controls.SetChildIndex(Me.txtReclamationTime, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtCurrency, 0)
        Me.Controls.SetChildIndex(Me.cmbRounding, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.Controls.SetChildIndex(Me.cmbLanguages, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtReclamationTime As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCurrency As System.Windows.Forms.TextBox
    Friend WithEvents cmbRounding As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents comPaymentTerm As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents comDeliveryMethod As System.Windows.Forms.ComboBox
    Friend WithEvents comDeliveryTerm As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents comInvoiceMethod As System.Windows.Forms.ComboBox
    Friend WithEvents txtDefaultTaxRate As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkPricesIncludeTax As System.Windows.Forms.CheckBox
    Friend WithEvents cmbLanguages As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Cachedopeninvoices1 As Report.Cachedopeninvoices
    Friend WithEvents txtPenaltyInterest As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Cachedopeninvoices2 As Report.Cachedopeninvoices
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtMiminumInvoiceNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtPenaltyInterestAccount As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCollectionCost As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtCollectionAccount As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtCollectionMessage As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtBankDelayDays As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents comDecimalAmount As ComboBox
End Class

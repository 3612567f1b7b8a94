<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fContract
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fContract))
        Me.txtContractID = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnuProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowContractInvoices = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtCustomerName1 = New System.Windows.Forms.TextBox()
        Me.txtCustomerName2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.txtCustomerVatRegistrationNumber = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.dtContractDateStart = New System.Windows.Forms.DateTimePicker()
        Me.txtCustomerInfo = New System.Windows.Forms.TextBox()
        Me.chkContractActiveBit = New System.Windows.Forms.CheckBox()
        Me.btnCustomer = New System.Windows.Forms.Button()
        Me.txtCustomerNumber = New System.Windows.Forms.TextBox()
        Me.dtContractDateEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtContractDescription = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtProductNetPrice = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkInvoiceStateNotReady = New System.Windows.Forms.CheckBox()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtContractID
        '
        Me.txtContractID.Location = New System.Drawing.Point(88, 27)
        Me.txtContractID.Name = "txtContractID"
        Me.txtContractID.Size = New System.Drawing.Size(100, 20)
        Me.txtContractID.TabIndex = 1
        Me.txtContractID.TabStop = False
        Me.txtContractID.Tag = "[Contract.ContractID][readonly]"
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
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProgram, Me.mnuFunctions, Me.mnuShow})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(563, 24)
        Me.MenuStrip.TabIndex = 19
        Me.MenuStrip.Text = "MenuStrip2"
        '
        'mnuProgram
        '
        Me.mnuProgram.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClose})
        Me.mnuProgram.Image = CType(resources.GetObject("mnuProgram.Image"), System.Drawing.Image)
        Me.mnuProgram.Name = "mnuProgram"
        Me.mnuProgram.Size = New System.Drawing.Size(80, 20)
        Me.mnuProgram.Text = "&Ohjelma"
        '
        'mnuClose
        '
        Me.mnuClose.Image = My.Resources.Resources.door_in
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(136, 22)
        Me.mnuClose.Text = "&Sulje näyttö"
        '
        'mnuFunctions
        '
        Me.mnuFunctions.Enabled = False
        Me.mnuFunctions.Image = CType(resources.GetObject("mnuFunctions.Image"), System.Drawing.Image)
        Me.mnuFunctions.Name = "mnuFunctions"
        Me.mnuFunctions.Size = New System.Drawing.Size(91, 20)
        Me.mnuFunctions.Text = "Toiminnot"
        '
        'mnuShow
        '
        Me.mnuShow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowContractInvoices})
        Me.mnuShow.Image = CType(resources.GetObject("mnuShow.Image"), System.Drawing.Image)
        Me.mnuShow.Name = "mnuShow"
        Me.mnuShow.Size = New System.Drawing.Size(66, 20)
        Me.mnuShow.Text = "Näytä"
        '
        'mnuShowContractInvoices
        '
        Me.mnuShowContractInvoices.Image = CType(resources.GetObject("mnuShowContractInvoices.Image"), System.Drawing.Image)
        Me.mnuShowContractInvoices.Name = "mnuShowContractInvoices"
        Me.mnuShowContractInvoices.Size = New System.Drawing.Size(173, 22)
        Me.mnuShowContractInvoices.Text = "Sopimuksen laskut"
        '
        'txtCustomerName1
        '
        Me.txtCustomerName1.Location = New System.Drawing.Point(88, 98)
        Me.txtCustomerName1.Name = "txtCustomerName1"
        Me.txtCustomerName1.Size = New System.Drawing.Size(243, 20)
        Me.txtCustomerName1.TabIndex = 2
        Me.txtCustomerName1.Tag = "[readonly]"
        '
        'txtCustomerName2
        '
        Me.txtCustomerName2.Location = New System.Drawing.Point(88, 118)
        Me.txtCustomerName2.Name = "txtCustomerName2"
        Me.txtCustomerName2.Size = New System.Drawing.Size(243, 20)
        Me.txtCustomerName2.TabIndex = 3
        Me.txtCustomerName2.Tag = "[readonly]"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(38, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Asiakas"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolTip
        '
        Me.ToolTip.IsBalloon = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(365, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Sopimus alkoi"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        'dtContractDateStart
        '
        Me.dtContractDateStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtContractDateStart.Location = New System.Drawing.Point(443, 30)
        Me.dtContractDateStart.Name = "dtContractDateStart"
        Me.dtContractDateStart.ShowCheckBox = True
        Me.dtContractDateStart.Size = New System.Drawing.Size(108, 20)
        Me.dtContractDateStart.TabIndex = 5
        Me.dtContractDateStart.Tag = ""
        '
        'txtCustomerInfo
        '
        Me.txtCustomerInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtCustomerInfo.Location = New System.Drawing.Point(88, 141)
        Me.txtCustomerInfo.Multiline = True
        Me.txtCustomerInfo.Name = "txtCustomerInfo"
        Me.txtCustomerInfo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCustomerInfo.Size = New System.Drawing.Size(468, 199)
        Me.txtCustomerInfo.TabIndex = 4
        Me.txtCustomerInfo.Tag = "[Contract.ContractInfo]"
        '
        'chkContractActiveBit
        '
        Me.chkContractActiveBit.AutoSize = True
        Me.chkContractActiveBit.Location = New System.Drawing.Point(194, 30)
        Me.chkContractActiveBit.Name = "chkContractActiveBit"
        Me.chkContractActiveBit.Size = New System.Drawing.Size(113, 17)
        Me.chkContractActiveBit.TabIndex = 37
        Me.chkContractActiveBit.Tag = "[Contract.ContractIsActive]"
        Me.chkContractActiveBit.Text = "Sopimus voimassa"
        Me.chkContractActiveBit.UseVisualStyleBackColor = True
        '
        'btnCustomer
        '
        Me.btnCustomer.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnCustomer.Image = CType(resources.GetObject("btnCustomer.Image"), System.Drawing.Image)
        Me.btnCustomer.Location = New System.Drawing.Point(194, 71)
        Me.btnCustomer.Name = "btnCustomer"
        Me.btnCustomer.Size = New System.Drawing.Size(27, 24)
        Me.btnCustomer.TabIndex = 38
        Me.btnCustomer.TabStop = False
        Me.btnCustomer.Text = "..."
        Me.btnCustomer.UseVisualStyleBackColor = False
        '
        'txtCustomerNumber
        '
        Me.txtCustomerNumber.Location = New System.Drawing.Point(88, 75)
        Me.txtCustomerNumber.Name = "txtCustomerNumber"
        Me.txtCustomerNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtCustomerNumber.TabIndex = 1
        Me.txtCustomerNumber.Tag = "[Contract.CustomerNumber]"
        '
        'dtContractDateEnd
        '
        Me.dtContractDateEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtContractDateEnd.Location = New System.Drawing.Point(443, 50)
        Me.dtContractDateEnd.Name = "dtContractDateEnd"
        Me.dtContractDateEnd.ShowCheckBox = True
        Me.dtContractDateEnd.Size = New System.Drawing.Size(108, 20)
        Me.dtContractDateEnd.TabIndex = 6
        Me.dtContractDateEnd.Tag = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(353, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "Sopimus päättyy"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtContractDescription
        '
        Me.txtContractDescription.Location = New System.Drawing.Point(88, 48)
        Me.txtContractDescription.Name = "txtContractDescription"
        Me.txtContractDescription.Size = New System.Drawing.Size(243, 20)
        Me.txtContractDescription.TabIndex = 0
        Me.txtContractDescription.Tag = "[Contract.ContractDescription]"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(49, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 13)
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "Selite"
        '
        'txtProductNetPrice
        '
        Me.txtProductNetPrice.Location = New System.Drawing.Point(443, 90)
        Me.txtProductNetPrice.Name = "txtProductNetPrice"
        Me.txtProductNetPrice.Size = New System.Drawing.Size(38, 20)
        Me.txtProductNetPrice.TabIndex = 7
        Me.txtProductNetPrice.Tag = "[Contract.ContractInvoicingPeriodMonths]"
        Me.txtProductNetPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(363, 93)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(75, 13)
        Me.Label8.TabIndex = 111
        Me.Label8.Text = "Laskutusjakso"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(485, 94)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(19, 13)
        Me.Label7.TabIndex = 112
        Me.Label7.Text = "kk"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(58, 142)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 13)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Info"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(412, 73)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 13)
        Me.Label11.TabIndex = 114
        Me.Label11.Text = "Tila"
        '
        'chkInvoiceStateNotReady
        '
        Me.chkInvoiceStateNotReady.AutoSize = True
        Me.chkInvoiceStateNotReady.Location = New System.Drawing.Point(446, 72)
        Me.chkInvoiceStateNotReady.Name = "chkInvoiceStateNotReady"
        Me.chkInvoiceStateNotReady.Size = New System.Drawing.Size(72, 17)
        Me.chkInvoiceStateNotReady.TabIndex = 113
        Me.chkInvoiceStateNotReady.Tag = "[Contract.ContractIsActive]"
        Me.chkInvoiceStateNotReady.Text = "Aktiivinen"
        Me.chkInvoiceStateNotReady.UseVisualStyleBackColor = True
        '
        'fContract
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(563, 377)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.chkInvoiceStateNotReady)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtProductNetPrice)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtContractDescription)
        Me.Controls.Add(Me.dtContractDateEnd)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtCustomerNumber)
        Me.Controls.Add(Me.btnCustomer)
        Me.Controls.Add(Me.chkContractActiveBit)
        Me.Controls.Add(Me.txtCustomerInfo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtContractDateStart)
        Me.Controls.Add(Me.txtCustomerName1)
        Me.Controls.Add(Me.txtCustomerName2)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtContractID)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(552, 415)
        Me.Name = "fContract"
        Me.Text = "Sopimus"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtContractID, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip, 0)
        Me.Controls.SetChildIndex(Me.txtCustomerName2, 0)
        Me.Controls.SetChildIndex(Me.txtCustomerName1, 0)
        Me.Controls.SetChildIndex(Me.dtContractDateStart, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtCustomerInfo, 0)
        Me.Controls.SetChildIndex(Me.chkContractActiveBit, 0)
        Me.Controls.SetChildIndex(Me.btnCustomer, 0)
        Me.Controls.SetChildIndex(Me.txtCustomerNumber, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.dtContractDateEnd, 0)
        Me.Controls.SetChildIndex(Me.txtContractDescription, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.txtProductNetPrice, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.chkInvoiceStateNotReady, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtContractID As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuProgram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtCustomerName1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerName2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerVatRegistrationNumber As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents dtContractDateStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents mnuFunctions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtCustomerInfo As System.Windows.Forms.TextBox
    Friend WithEvents chkContractActiveBit As System.Windows.Forms.CheckBox
    Friend WithEvents btnCustomer As System.Windows.Forms.Button
    Friend WithEvents txtCustomerNumber As System.Windows.Forms.TextBox
    Friend WithEvents dtContractDateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtContractDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtProductNetPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents mnuShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowContractInvoices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkInvoiceStateNotReady As System.Windows.Forms.CheckBox
End Class

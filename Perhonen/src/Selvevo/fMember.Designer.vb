Imports Perhonen
Namespace Global.Selvevo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fMember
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fMember))
        Me.txtCustomerNumber = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.comPaymentTerm = New System.Windows.Forms.ComboBox()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnuMainPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintListOfMembers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintLabels = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtCustomerName1 = New System.Windows.Forms.TextBox()
        Me.txtCustomerName2 = New System.Windows.Forms.TextBox()
        Me.txtCustomerAddress1 = New System.Windows.Forms.TextBox()
        Me.txtCustomerAddress2 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.comMemberTypeNumber = New System.Windows.Forms.ComboBox()
        Me.txtCustomerInfo = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.comMemberAgeGroupNumber = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.mnuFunctions = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCustomerNumber
        '
        Me.txtCustomerNumber.Location = New System.Drawing.Point(88, 27)
        Me.txtCustomerNumber.Name = "txtCustomerNumber"
        Me.txtCustomerNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtCustomerNumber.TabIndex = 12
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
        Me.Label4.Location = New System.Drawing.Point(295, 162)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Maksuehto"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'comPaymentTerm
        '
        Me.comPaymentTerm.FormattingEnabled = True
        Me.comPaymentTerm.Location = New System.Drawing.Point(361, 159)
        Me.comPaymentTerm.Name = "comPaymentTerm"
        Me.comPaymentTerm.Size = New System.Drawing.Size(142, 21)
        Me.comPaymentTerm.TabIndex = 15
        Me.comPaymentTerm.Tag = "[Customer.PaymentTermNumber]"
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFunctions, Me.mnuMainPrint})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(538, 24)
        Me.MenuStrip.TabIndex = 19
        Me.MenuStrip.Text = "MenuStrip2"
        '
        'mnuMainPrint
        '
        Me.mnuMainPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintListOfMembers, Me.mnuPrintLabels})
        Me.mnuMainPrint.Image = CType(resources.GetObject("mnuMainPrint.Image"), System.Drawing.Image)
        Me.mnuMainPrint.Name = "mnuMainPrint"
        Me.mnuMainPrint.Size = New System.Drawing.Size(74, 20)
        Me.mnuMainPrint.Text = "Tulosta"
        '
        'mnuPrintListOfMembers
        '
        Me.mnuPrintListOfMembers.Image = CType(resources.GetObject("mnuPrintListOfMembers.Image"), System.Drawing.Image)
        Me.mnuPrintListOfMembers.Name = "mnuPrintListOfMembers"
        Me.mnuPrintListOfMembers.Size = New System.Drawing.Size(155, 22)
        Me.mnuPrintListOfMembers.Text = "Lista jäsenistä..."
        '
        'mnuPrintLabels
        '
        Me.mnuPrintLabels.Image = CType(resources.GetObject("mnuPrintLabels.Image"), System.Drawing.Image)
        Me.mnuPrintLabels.Name = "mnuPrintLabels"
        Me.mnuPrintLabels.Size = New System.Drawing.Size(155, 22)
        Me.mnuPrintLabels.Text = "Osoitetarrat..."
        '
        'txtCustomerName1
        '
        Me.txtCustomerName1.Location = New System.Drawing.Point(88, 53)
        Me.txtCustomerName1.Name = "txtCustomerName1"
        Me.txtCustomerName1.Size = New System.Drawing.Size(168, 20)
        Me.txtCustomerName1.TabIndex = 0
        Me.txtCustomerName1.Tag = "[Customer.CustomerName1]"
        '
        'txtCustomerName2
        '
        Me.txtCustomerName2.Location = New System.Drawing.Point(88, 73)
        Me.txtCustomerName2.Name = "txtCustomerName2"
        Me.txtCustomerName2.Size = New System.Drawing.Size(168, 20)
        Me.txtCustomerName2.TabIndex = 1
        Me.txtCustomerName2.Tag = "[Customer.CustomerName2]"
        '
        'txtCustomerAddress1
        '
        Me.txtCustomerAddress1.Location = New System.Drawing.Point(88, 93)
        Me.txtCustomerAddress1.Name = "txtCustomerAddress1"
        Me.txtCustomerAddress1.Size = New System.Drawing.Size(168, 20)
        Me.txtCustomerAddress1.TabIndex = 2
        Me.txtCustomerAddress1.Tag = "[Customer.CustomerAddress1]"
        '
        'txtCustomerAddress2
        '
        Me.txtCustomerAddress2.Location = New System.Drawing.Point(88, 113)
        Me.txtCustomerAddress2.Name = "txtCustomerAddress2"
        Me.txtCustomerAddress2.Size = New System.Drawing.Size(168, 20)
        Me.txtCustomerAddress2.TabIndex = 3
        Me.txtCustomerAddress2.Tag = "[Customer.CustomerAddress2]"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(361, 114)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(168, 20)
        Me.TextBox5.TabIndex = 13
        Me.TextBox5.Tag = "[Customer.CustomerPhone]"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(47, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Jäsen"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(313, 117)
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
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(280, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Jäsenyys alkoi"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(295, 97)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Sähköposti"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(361, 94)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(168, 20)
        Me.TextBox7.TabIndex = 12
        Me.TextBox7.Tag = "[Customer.CustomerEmail]"
        '
        'txt
        '
        Me.txt.Location = New System.Drawing.Point(361, 53)
        Me.txt.Name = "txt"
        Me.txt.Size = New System.Drawing.Size(168, 20)
        Me.txt.TabIndex = 10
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
        Me.dtCustomerSince.Location = New System.Drawing.Point(361, 139)
        Me.dtCustomerSince.Name = "dtCustomerSince"
        Me.dtCustomerSince.Size = New System.Drawing.Size(100, 20)
        Me.dtCustomerSince.TabIndex = 14
        Me.dtCustomerSince.Tag = "[customer.CustomerSince]"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(288, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Syntymäaika"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(88, 139)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(168, 20)
        Me.TextBox6.TabIndex = 4
        Me.TextBox6.Tag = "[Customer.InvoiceCustomerName1]"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(88, 159)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(168, 20)
        Me.TextBox8.TabIndex = 5
        Me.TextBox8.Tag = "[Customer.InvoiceCustomerName2]"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(88, 179)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(168, 20)
        Me.TextBox10.TabIndex = 6
        Me.TextBox10.Tag = "[Customer.InvoiceCustomerAddress1]"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(88, 199)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(168, 20)
        Me.TextBox11.TabIndex = 7
        Me.TextBox11.Tag = "[Customer.InvoiceCustomerAddress2]"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(6, 143)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Laskutustiedot"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(313, 29)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Tyyppi"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'comMemberTypeNumber
        '
        Me.comMemberTypeNumber.FormattingEnabled = True
        Me.comMemberTypeNumber.Location = New System.Drawing.Point(361, 27)
        Me.comMemberTypeNumber.Name = "comMemberTypeNumber"
        Me.comMemberTypeNumber.Size = New System.Drawing.Size(142, 21)
        Me.comMemberTypeNumber.TabIndex = 9
        Me.comMemberTypeNumber.Tag = "[Customer.MemberTypeNumber]"
        '
        'txtCustomerInfo
        '
        Me.txtCustomerInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCustomerInfo.Location = New System.Drawing.Point(88, 225)
        Me.txtCustomerInfo.Multiline = True
        Me.txtCustomerInfo.Name = "txtCustomerInfo"
        Me.txtCustomerInfo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCustomerInfo.Size = New System.Drawing.Size(441, 110)
        Me.txtCustomerInfo.TabIndex = 8
        Me.txtCustomerInfo.Tag = "[Customer.CustomerInfo]"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(57, 225)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(25, 13)
        Me.Label9.TabIndex = 42
        Me.Label9.Text = "Info"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'comMemberAgeGroupNumber
        '
        Me.comMemberAgeGroupNumber.FormattingEnabled = True
        Me.comMemberAgeGroupNumber.Location = New System.Drawing.Point(361, 73)
        Me.comMemberAgeGroupNumber.Name = "comMemberAgeGroupNumber"
        Me.comMemberAgeGroupNumber.Size = New System.Drawing.Size(142, 21)
        Me.comMemberAgeGroupNumber.TabIndex = 11
        Me.comMemberAgeGroupNumber.Tag = "[Customer.MemberAgeGroupNumber]"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(301, 75)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Ikäluokka"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'mnuFunctions
        '
        Me.mnuFunctions.Image = CType(resources.GetObject("mnuFunctions.Image"), System.Drawing.Image)
        Me.mnuFunctions.Name = "mnuFunctions"
        Me.mnuFunctions.Size = New System.Drawing.Size(91, 20)
        Me.mnuFunctions.Text = "Toiminnot"
        '
        'fMember
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(538, 371)
        Me.Controls.Add(Me.txtCustomerInfo)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.comMemberTypeNumber)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox11)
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
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.comMemberAgeGroupNumber)
        Me.Controls.Add(Me.comPaymentTerm)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(554, 409)
        Me.Name = "fMember"
        Me.Text = "Jäsen"
        Me.Controls.SetChildIndex(Me.comPaymentTerm, 0)
        Me.Controls.SetChildIndex(Me.comMemberAgeGroupNumber, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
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
        Me.Controls.SetChildIndex(Me.TextBox11, 0)
        Me.Controls.SetChildIndex(Me.TextBox10, 0)
        Me.Controls.SetChildIndex(Me.TextBox8, 0)
        Me.Controls.SetChildIndex(Me.TextBox6, 0)
        Me.Controls.SetChildIndex(Me.comMemberTypeNumber, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.txtCustomerInfo, 0)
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
    Friend WithEvents mnuPrintListOfMembers As System.Windows.Forms.ToolStripMenuItem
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
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents mnuPrintLabels As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents comMemberTypeNumber As System.Windows.Forms.ComboBox
    Friend WithEvents txtCustomerInfo As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents comMemberAgeGroupNumber As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents mnuFunctions As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fPerson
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fPerson))
        Me.txtPersonNumber = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnuProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFunctions = New System.Windows.Forms.ToolStripMenuItem()
        Me.LisääTehtäväToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.NäytäAsiakkaanTehtävätToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMainHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAboutProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPersonWorkPeriods = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtPersonName1 = New System.Windows.Forms.TextBox()
        Me.txtPersonName2 = New System.Windows.Forms.TextBox()
        Me.txtPersonAddress1 = New System.Windows.Forms.TextBox()
        Me.txtPersonAddress2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.txtCustomerVatRegistrationNumber = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.txtPersonEmail = New System.Windows.Forms.TextBox()
        Me.txtPersonPhone = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.comPayrollGroup = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkPersonInUse = New System.Windows.Forms.CheckBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtPersonWindowsUserName = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbPersonSupervisorPersonNumber = New System.Windows.Forms.ComboBox()
        Me.dtpPersonWorktimeCheckedUntilDate = New System.Windows.Forms.DateTimePicker()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.dtpPersonStartDate = New System.Windows.Forms.DateTimePicker()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtPersonNumber
        '
        Me.txtPersonNumber.Location = New System.Drawing.Point(88, 27)
        Me.txtPersonNumber.Name = "txtPersonNumber"
        Me.txtPersonNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtPersonNumber.TabIndex = 1
        Me.txtPersonNumber.TabStop = False
        Me.txtPersonNumber.Tag = "[Person.PersonNumber][readonly]"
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
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProgram, Me.mnuFunctions, Me.mnuMainHelp, Me.mnuShow})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(482, 24)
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
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(99, 22)
        Me.mnuClose.Text = "&Sulje"
        '
        'mnuFunctions
        '
        Me.mnuFunctions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LisääTehtäväToolStripMenuItem, Me.ToolStripSeparator2, Me.NäytäAsiakkaanTehtävätToolStripMenuItem, Me.NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem})
        Me.mnuFunctions.Image = CType(resources.GetObject("mnuFunctions.Image"), System.Drawing.Image)
        Me.mnuFunctions.Name = "mnuFunctions"
        Me.mnuFunctions.Size = New System.Drawing.Size(91, 20)
        Me.mnuFunctions.Text = "Toiminnot"
        '
        'LisääTehtäväToolStripMenuItem
        '
        Me.LisääTehtäväToolStripMenuItem.Name = "LisääTehtäväToolStripMenuItem"
        Me.LisääTehtäväToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.LisääTehtäväToolStripMenuItem.Text = "Lisää tehtävä henkilölle"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(253, 6)
        '
        'NäytäAsiakkaanTehtävätToolStripMenuItem
        '
        Me.NäytäAsiakkaanTehtävätToolStripMenuItem.Name = "NäytäAsiakkaanTehtävätToolStripMenuItem"
        Me.NäytäAsiakkaanTehtävätToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.NäytäAsiakkaanTehtävätToolStripMenuItem.Text = "Näytä henkilön tehtävät"
        '
        'NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem
        '
        Me.NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem.Name = "NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem"
        Me.NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem.Text = "Näytä henkilön kalenterimerkinnät"
        '
        'mnuMainHelp
        '
        Me.mnuMainHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAboutProgram})
        Me.mnuMainHelp.Name = "mnuMainHelp"
        Me.mnuMainHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuMainHelp.Text = "Ohje"
        Me.mnuMainHelp.Visible = False
        '
        'mnuAboutProgram
        '
        Me.mnuAboutProgram.Name = "mnuAboutProgram"
        Me.mnuAboutProgram.Size = New System.Drawing.Size(180, 22)
        Me.mnuAboutProgram.Text = "&Tietoja ohjelmasta..."
        '
        'mnuShow
        '
        Me.mnuShow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPersonWorkPeriods})
        Me.mnuShow.Image = CType(resources.GetObject("mnuShow.Image"), System.Drawing.Image)
        Me.mnuShow.Name = "mnuShow"
        Me.mnuShow.Size = New System.Drawing.Size(66, 20)
        Me.mnuShow.Text = "Näytä"
        '
        'mnuPersonWorkPeriods
        '
        Me.mnuPersonWorkPeriods.Image = CType(resources.GetObject("mnuPersonWorkPeriods.Image"), System.Drawing.Image)
        Me.mnuPersonWorkPeriods.Name = "mnuPersonWorkPeriods"
        Me.mnuPersonWorkPeriods.Size = New System.Drawing.Size(220, 22)
        Me.mnuPersonWorkPeriods.Text = "Henkilön työssäolokaudet..."
        '
        'txtPersonName1
        '
        Me.txtPersonName1.Location = New System.Drawing.Point(88, 53)
        Me.txtPersonName1.Name = "txtPersonName1"
        Me.txtPersonName1.Size = New System.Drawing.Size(168, 20)
        Me.txtPersonName1.TabIndex = 2
        Me.txtPersonName1.Tag = "[Person.PersonName1]"
        '
        'txtPersonName2
        '
        Me.txtPersonName2.Location = New System.Drawing.Point(88, 73)
        Me.txtPersonName2.Name = "txtPersonName2"
        Me.txtPersonName2.Size = New System.Drawing.Size(168, 20)
        Me.txtPersonName2.TabIndex = 3
        Me.txtPersonName2.Tag = "[Person.PersonName2]"
        '
        'txtPersonAddress1
        '
        Me.txtPersonAddress1.Location = New System.Drawing.Point(88, 99)
        Me.txtPersonAddress1.Name = "txtPersonAddress1"
        Me.txtPersonAddress1.Size = New System.Drawing.Size(168, 20)
        Me.txtPersonAddress1.TabIndex = 4
        Me.txtPersonAddress1.Tag = "[Person.PersonAddress1]"
        '
        'txtPersonAddress2
        '
        Me.txtPersonAddress2.Location = New System.Drawing.Point(88, 119)
        Me.txtPersonAddress2.Name = "txtPersonAddress2"
        Me.txtPersonAddress2.Size = New System.Drawing.Size(168, 20)
        Me.txtPersonAddress2.TabIndex = 5
        Me.txtPersonAddress2.Tag = "[Person.PersonAddress2]"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(46, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Nimi 1"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        'txtPersonEmail
        '
        Me.txtPersonEmail.Location = New System.Drawing.Point(88, 139)
        Me.txtPersonEmail.Name = "txtPersonEmail"
        Me.txtPersonEmail.Size = New System.Drawing.Size(168, 20)
        Me.txtPersonEmail.TabIndex = 20
        Me.txtPersonEmail.Tag = "[Person.PersonEmail]"
        '
        'txtPersonPhone
        '
        Me.txtPersonPhone.Location = New System.Drawing.Point(88, 159)
        Me.txtPersonPhone.Name = "txtPersonPhone"
        Me.txtPersonPhone.Size = New System.Drawing.Size(168, 20)
        Me.txtPersonPhone.TabIndex = 21
        Me.txtPersonPhone.Tag = "[Person.PersonPhone]"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(14, 188)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Palkkaryhmä"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'comPayrollGroup
        '
        Me.comPayrollGroup.FormattingEnabled = True
        Me.comPayrollGroup.Location = New System.Drawing.Point(88, 185)
        Me.comPayrollGroup.Name = "comPayrollGroup"
        Me.comPayrollGroup.Size = New System.Drawing.Size(168, 21)
        Me.comPayrollGroup.TabIndex = 23
        Me.comPayrollGroup.Tag = "[Person.PayrollGroupID]"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(46, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Nimi 2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(27, 102)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Lähiosoite"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(45, 122)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Osoite"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 142)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Sähköposti"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(40, 162)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "Puhelin"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkPersonInUse
        '
        Me.chkPersonInUse.AutoSize = True
        Me.chkPersonInUse.Location = New System.Drawing.Point(91, 230)
        Me.chkPersonInUse.Name = "chkPersonInUse"
        Me.chkPersonInUse.Size = New System.Drawing.Size(123, 17)
        Me.chkPersonInUse.TabIndex = 25
        Me.chkPersonInUse.Tag = "[Person.PersonInUse]"
        Me.chkPersonInUse.Text = "Aktiivinen (käytössä)"
        Me.chkPersonInUse.UseVisualStyleBackColor = True
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(88, 207)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox5.Size = New System.Drawing.Size(168, 20)
        Me.TextBox5.TabIndex = 24
        Me.TextBox5.Tag = "[Person.PersonWebPasswordHelper]"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(7, 210)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(75, 13)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Web-salasana"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(259, 34)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(214, 13)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "Henkilöön kytketty Windows-käyttäjätunnus"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPersonWindowsUserName
        '
        Me.txtPersonWindowsUserName.Location = New System.Drawing.Point(262, 53)
        Me.txtPersonWindowsUserName.Name = "txtPersonWindowsUserName"
        Me.txtPersonWindowsUserName.Size = New System.Drawing.Size(211, 20)
        Me.txtPersonWindowsUserName.TabIndex = 34
        Me.txtPersonWindowsUserName.Tag = "[Person.PersonWindowsUserName]"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(263, 75)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(114, 17)
        Me.CheckBox1.TabIndex = 36
        Me.CheckBox1.Tag = "[Person.PersonIsSupervisor]"
        Me.CheckBox1.Text = "Henkilö on esimies"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(262, 102)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(86, 13)
        Me.Label12.TabIndex = 37
        Me.Label12.Text = "Henkilön esimies"
        '
        'cmbPersonSupervisorPersonNumber
        '
        Me.cmbPersonSupervisorPersonNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbPersonSupervisorPersonNumber.FormattingEnabled = True
        Me.cmbPersonSupervisorPersonNumber.Location = New System.Drawing.Point(262, 119)
        Me.cmbPersonSupervisorPersonNumber.Name = "cmbPersonSupervisorPersonNumber"
        Me.cmbPersonSupervisorPersonNumber.Size = New System.Drawing.Size(211, 21)
        Me.cmbPersonSupervisorPersonNumber.TabIndex = 38
        Me.cmbPersonSupervisorPersonNumber.Tag = "[Person.PersonSupervisorPersonNumber]"
        '
        'dtpPersonWorktimeCheckedUntilDate
        '
        Me.dtpPersonWorktimeCheckedUntilDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPersonWorktimeCheckedUntilDate.Location = New System.Drawing.Point(262, 159)
        Me.dtpPersonWorktimeCheckedUntilDate.Name = "dtpPersonWorktimeCheckedUntilDate"
        Me.dtpPersonWorktimeCheckedUntilDate.ShowCheckBox = True
        Me.dtpPersonWorktimeCheckedUntilDate.Size = New System.Drawing.Size(100, 20)
        Me.dtpPersonWorktimeCheckedUntilDate.TabIndex = 39
        Me.dtpPersonWorktimeCheckedUntilDate.Tag = ""
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(262, 143)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(131, 13)
        Me.Label13.TabIndex = 40
        Me.Label13.Text = "Henkilön tunnit tarkastettu"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(370, 163)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(23, 13)
        Me.Label14.TabIndex = 41
        Me.Label14.Text = "asti"
        '
        'dtpPersonStartDate
        '
        Me.dtpPersonStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPersonStartDate.Location = New System.Drawing.Point(88, 248)
        Me.dtpPersonStartDate.Name = "dtpPersonStartDate"
        Me.dtpPersonStartDate.ShowCheckBox = True
        Me.dtpPersonStartDate.Size = New System.Drawing.Size(100, 20)
        Me.dtpPersonStartDate.TabIndex = 26
        Me.dtpPersonStartDate.Tag = ""
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(21, 251)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(61, 13)
        Me.Label15.TabIndex = 43
        Me.Label15.Text = "Aloituspvm."
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(88, 269)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(168, 20)
        Me.TextBox6.TabIndex = 24
        Me.TextBox6.Tag = "[Person.PersonCostCenter]"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 272)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 13)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Kustannusp."
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fPerson
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 330)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.dtpPersonStartDate)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.dtpPersonWorktimeCheckedUntilDate)
        Me.Controls.Add(Me.cmbPersonSupervisorPersonNumber)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtPersonWindowsUserName)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.chkPersonInUse)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.comPayrollGroup)
        Me.Controls.Add(Me.txtPersonPhone)
        Me.Controls.Add(Me.txtPersonEmail)
        Me.Controls.Add(Me.txtPersonName1)
        Me.Controls.Add(Me.txtPersonName2)
        Me.Controls.Add(Me.txtPersonAddress1)
        Me.Controls.Add(Me.txtPersonAddress2)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.txtPersonNumber)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(498, 368)
        Me.Name = "fPerson"
        Me.Text = "Henkilö"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtPersonNumber, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip, 0)
        Me.Controls.SetChildIndex(Me.txtPersonAddress2, 0)
        Me.Controls.SetChildIndex(Me.txtPersonAddress1, 0)
        Me.Controls.SetChildIndex(Me.txtPersonName2, 0)
        Me.Controls.SetChildIndex(Me.txtPersonName1, 0)
        Me.Controls.SetChildIndex(Me.txtPersonEmail, 0)
        Me.Controls.SetChildIndex(Me.txtPersonPhone, 0)
        Me.Controls.SetChildIndex(Me.comPayrollGroup, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.chkPersonInUse, 0)
        Me.Controls.SetChildIndex(Me.TextBox5, 0)
        Me.Controls.SetChildIndex(Me.TextBox6, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.txtPersonWindowsUserName, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.CheckBox1, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.cmbPersonSupervisorPersonNumber, 0)
        Me.Controls.SetChildIndex(Me.dtpPersonWorktimeCheckedUntilDate, 0)
        Me.Controls.SetChildIndex(Me.Label13, 0)
        Me.Controls.SetChildIndex(Me.Label14, 0)
        Me.Controls.SetChildIndex(Me.dtpPersonStartDate, 0)
        Me.Controls.SetChildIndex(Me.Label15, 0)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtPersonNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuProgram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMainHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAboutProgram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtPersonName1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPersonName2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPersonAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPersonAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerVatRegistrationNumber As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents txtPersonEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtPersonPhone As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents comPayrollGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkPersonInUse As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents mnuFunctions As ToolStripMenuItem
    Friend WithEvents LisääTehtäväToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents NäytäAsiakkaanTehtävätToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NäytäAsiakkaanKalenterimerkinnätToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label11 As Label
    Friend WithEvents txtPersonWindowsUserName As TextBox
    Friend WithEvents mnuShow As ToolStripMenuItem
    Friend WithEvents mnuPersonWorkPeriods As ToolStripMenuItem
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Label12 As Label
    Friend WithEvents cmbPersonSupervisorPersonNumber As ComboBox
    Friend WithEvents dtpPersonWorktimeCheckedUntilDate As DateTimePicker
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents dtpPersonStartDate As DateTimePicker
    Friend WithEvents Label15 As Label
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents Label9 As Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fSeller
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fSeller))
        Me.txtSellerNumber = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.mnuProgram = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
        Me.txtSellerName1 = New System.Windows.Forms.TextBox
        Me.txtSellerName2 = New System.Windows.Forms.TextBox
        Me.txtSellerAddress1 = New System.Windows.Forms.TextBox
        Me.txtSellerAddress2 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.txt = New System.Windows.Forms.TextBox
        Me.txtNumber = New System.Windows.Forms.TextBox
        Me.txtSellerVatRegistrationNumber = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.dtSellerSince = New System.Windows.Forms.DateTimePicker
        Me.lblCompanyVatRegistrationNumber = New System.Windows.Forms.LinkLabel
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtSellerNumber
        '
        Me.txtSellerNumber.Location = New System.Drawing.Point(88, 27)
        Me.txtSellerNumber.Name = "txtSellerNumber"
        Me.txtSellerNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtSellerNumber.TabIndex = 12
        Me.txtSellerNumber.TabStop = False
        Me.txtSellerNumber.Tag = "[Seller.SellerNumber][readonly]"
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
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProgram})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(537, 24)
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
        Me.mnuClose.Size = New System.Drawing.Size(99, 22)
        Me.mnuClose.Text = "&Sulje"
        '
        'txtSellerName1
        '
        Me.txtSellerName1.Location = New System.Drawing.Point(88, 53)
        Me.txtSellerName1.Name = "txtSellerName1"
        Me.txtSellerName1.Size = New System.Drawing.Size(168, 20)
        Me.txtSellerName1.TabIndex = 0
        Me.txtSellerName1.Tag = "[Seller.SellerName1]"
        '
        'txtSellerName2
        '
        Me.txtSellerName2.Location = New System.Drawing.Point(88, 73)
        Me.txtSellerName2.Name = "txtSellerName2"
        Me.txtSellerName2.Size = New System.Drawing.Size(168, 20)
        Me.txtSellerName2.TabIndex = 1
        Me.txtSellerName2.Tag = "[Seller.SellerName2]"
        '
        'txtSellerAddress1
        '
        Me.txtSellerAddress1.Location = New System.Drawing.Point(88, 93)
        Me.txtSellerAddress1.Name = "txtSellerAddress1"
        Me.txtSellerAddress1.Size = New System.Drawing.Size(168, 20)
        Me.txtSellerAddress1.TabIndex = 2
        Me.txtSellerAddress1.Tag = "[Seller.SellerAddress1]"
        '
        'txtSellerAddress2
        '
        Me.txtSellerAddress2.Location = New System.Drawing.Point(88, 113)
        Me.txtSellerAddress2.Name = "txtSellerAddress2"
        Me.txtSellerAddress2.Size = New System.Drawing.Size(168, 20)
        Me.txtSellerAddress2.TabIndex = 3
        Me.txtSellerAddress2.Tag = "[Seller.SellerAddress2]"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(362, 73)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(168, 20)
        Me.TextBox5.TabIndex = 6
        Me.TextBox5.Tag = "[Seller.SellerPhone]"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(48, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Myyjä"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(314, 76)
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
        Me.Label5.Location = New System.Drawing.Point(295, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Aloituspvm"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(296, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Sähköposti"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(362, 53)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(168, 20)
        Me.TextBox7.TabIndex = 5
        Me.TextBox7.Tag = "[Seller.SellerEmail]"
        '
        'txt
        '
        Me.txt.Location = New System.Drawing.Point(362, 27)
        Me.txt.Name = "txt"
        Me.txt.Size = New System.Drawing.Size(168, 20)
        Me.txt.TabIndex = 4
        Me.txt.Tag = "[Seller.SellerVatRegistrationNumber]"
        '
        'txtNumber
        '
        Me.txtNumber.Location = New System.Drawing.Point(89, 59)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtNumber.TabIndex = 12
        Me.txtNumber.Tag = "[Seller.SellerNumber]"
        '
        'txtSellerVatRegistrationNumber
        '
        Me.txtSellerVatRegistrationNumber.Location = New System.Drawing.Point(89, 79)
        Me.txtSellerVatRegistrationNumber.Name = "txtSellerVatRegistrationNumber"
        Me.txtSellerVatRegistrationNumber.Size = New System.Drawing.Size(168, 20)
        Me.txtSellerVatRegistrationNumber.TabIndex = 57
        Me.txtSellerVatRegistrationNumber.Tag = "[Seller.SellerVatRegistrationNumber]"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(89, 105)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(168, 20)
        Me.TextBox1.TabIndex = 57
        Me.TextBox1.Tag = "[Seller.SellerName1]"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(89, 125)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(168, 20)
        Me.TextBox2.TabIndex = 59
        Me.TextBox2.Tag = "[Seller.SellerName2]"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(89, 145)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(168, 20)
        Me.TextBox3.TabIndex = 58
        Me.TextBox3.Tag = "[Seller.SellerAddress1]"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(89, 165)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(168, 20)
        Me.TextBox4.TabIndex = 55
        Me.TextBox4.Tag = "[Seller.SellerAddress2]"
        '
        'dtSellerSince
        '
        Me.dtSellerSince.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtSellerSince.Location = New System.Drawing.Point(362, 97)
        Me.dtSellerSince.Name = "dtSellerSince"
        Me.dtSellerSince.Size = New System.Drawing.Size(100, 20)
        Me.dtSellerSince.TabIndex = 7
        Me.dtSellerSince.Tag = "[Seller.SellerSince]"
        '
        'lblCompanyVatRegistrationNumber
        '
        Me.lblCompanyVatRegistrationNumber.AutoSize = True
        Me.lblCompanyVatRegistrationNumber.Location = New System.Drawing.Point(307, 30)
        Me.lblCompanyVatRegistrationNumber.Name = "lblCompanyVatRegistrationNumber"
        Me.lblCompanyVatRegistrationNumber.Size = New System.Drawing.Size(49, 13)
        Me.lblCompanyVatRegistrationNumber.TabIndex = 20
        Me.lblCompanyVatRegistrationNumber.TabStop = True
        Me.lblCompanyVatRegistrationNumber.Text = "Y-tunnus"
        '
        'fSeller
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(537, 176)
        Me.Controls.Add(Me.lblCompanyVatRegistrationNumber)
        Me.Controls.Add(Me.dtSellerSince)
        Me.Controls.Add(Me.txt)
        Me.Controls.Add(Me.txtSellerName1)
        Me.Controls.Add(Me.txtSellerName2)
        Me.Controls.Add(Me.txtSellerAddress1)
        Me.Controls.Add(Me.txtSellerAddress2)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtSellerNumber)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(553, 214)
        Me.Name = "fSeller"
        Me.Text = "Myyjä"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.txtSellerNumber, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip, 0)
        Me.Controls.SetChildIndex(Me.TextBox5, 0)
        Me.Controls.SetChildIndex(Me.TextBox7, 0)
        Me.Controls.SetChildIndex(Me.txtSellerAddress2, 0)
        Me.Controls.SetChildIndex(Me.txtSellerAddress1, 0)
        Me.Controls.SetChildIndex(Me.txtSellerName2, 0)
        Me.Controls.SetChildIndex(Me.txtSellerName1, 0)
        Me.Controls.SetChildIndex(Me.txt, 0)
        Me.Controls.SetChildIndex(Me.dtSellerSince, 0)
        Me.Controls.SetChildIndex(Me.lblCompanyVatRegistrationNumber, 0)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSellerNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuProgram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtSellerName1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSellerName2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSellerAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSellerAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents txt As System.Windows.Forms.TextBox
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtSellerVatRegistrationNumber As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents dtSellerSince As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblCompanyVatRegistrationNumber As System.Windows.Forms.LinkLabel
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fPrintInvoiceReminder
    Inherits BaseCrystal.fBasePrintForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fPrintInvoiceReminder))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNumbers = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtDelayPenaltyAmount = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpDelayPenaltyDateEnd = New System.Windows.Forms.DateTimePicker()
        Me.txtBankDelayDays = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDelayPenaltyInterest = New System.Windows.Forms.TextBox()
        Me.txtDelayPenaltyAccount = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkAddDelayPenalty = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtCollectionCost = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtCollectionAccount = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtCollectionMessage = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkAddCollectionPenalty = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Numero"
        '
        'txtNumbers
        '
        Me.txtNumbers.Location = New System.Drawing.Point(74, 32)
        Me.txtNumbers.Name = "txtNumbers"
        Me.txtNumbers.ReadOnly = True
        Me.txtNumbers.Size = New System.Drawing.Size(317, 20)
        Me.txtNumbers.TabIndex = 3
        Me.txtNumbers.Tag = "{v_invoice.invoicenumber}"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtDelayPenaltyAmount)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.dtpDelayPenaltyDateEnd)
        Me.GroupBox1.Controls.Add(Me.txtBankDelayDays)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtDelayPenaltyInterest)
        Me.GroupBox1.Controls.Add(Me.txtDelayPenaltyAccount)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.chkAddDelayPenalty)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 58)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(437, 145)
        Me.GroupBox1.TabIndex = 61
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Viivästyskorko"
        '
        'txtDelayPenaltyAmount
        '
        Me.txtDelayPenaltyAmount.Location = New System.Drawing.Point(133, 121)
        Me.txtDelayPenaltyAmount.Name = "txtDelayPenaltyAmount"
        Me.txtDelayPenaltyAmount.Size = New System.Drawing.Size(121, 20)
        Me.txtDelayPenaltyAmount.TabIndex = 91
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(82, 122)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 90
        Me.Label2.Text = "Summa"
        '
        'dtpDelayPenaltyDateEnd
        '
        Me.dtpDelayPenaltyDateEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDelayPenaltyDateEnd.Location = New System.Drawing.Point(133, 16)
        Me.dtpDelayPenaltyDateEnd.Name = "dtpDelayPenaltyDateEnd"
        Me.dtpDelayPenaltyDateEnd.Size = New System.Drawing.Size(121, 20)
        Me.dtpDelayPenaltyDateEnd.TabIndex = 89
        Me.dtpDelayPenaltyDateEnd.Value = New Date(2014, 9, 30, 0, 0, 0, 0)
        '
        'txtBankDelayDays
        '
        Me.txtBankDelayDays.Location = New System.Drawing.Point(133, 95)
        Me.txtBankDelayDays.Name = "txtBankDelayDays"
        Me.txtBankDelayDays.Size = New System.Drawing.Size(121, 20)
        Me.txtBankDelayDays.TabIndex = 88
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(32, 98)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 13)
        Me.Label16.TabIndex = 87
        Me.Label16.Text = "Pankkiviivepäiviä"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(39, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 13)
        Me.Label9.TabIndex = 84
        Me.Label9.Text = "Viivästyskorko%"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDelayPenaltyInterest
        '
        Me.txtDelayPenaltyInterest.Location = New System.Drawing.Point(133, 45)
        Me.txtDelayPenaltyInterest.Name = "txtDelayPenaltyInterest"
        Me.txtDelayPenaltyInterest.Size = New System.Drawing.Size(121, 20)
        Me.txtDelayPenaltyInterest.TabIndex = 83
        '
        'txtDelayPenaltyAccount
        '
        Me.txtDelayPenaltyAccount.Location = New System.Drawing.Point(133, 71)
        Me.txtDelayPenaltyAccount.Name = "txtDelayPenaltyAccount"
        Me.txtDelayPenaltyAccount.Size = New System.Drawing.Size(121, 20)
        Me.txtDelayPenaltyAccount.TabIndex = 86
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(102, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(20, 13)
        Me.Label11.TabIndex = 85
        Me.Label11.Text = "Tili"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkAddDelayPenalty
        '
        Me.chkAddDelayPenalty.AutoSize = True
        Me.chkAddDelayPenalty.Location = New System.Drawing.Point(6, 19)
        Me.chkAddDelayPenalty.Name = "chkAddDelayPenalty"
        Me.chkAddDelayPenalty.Size = New System.Drawing.Size(121, 17)
        Me.chkAddDelayPenalty.TabIndex = 0
        Me.chkAddDelayPenalty.Tag = "#SAVE#"
        Me.chkAddDelayPenalty.Text = "Lisää viivästyskorko"
        Me.chkAddDelayPenalty.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtCollectionCost)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txtCollectionAccount)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txtCollectionMessage)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.chkAddCollectionPenalty)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 209)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(431, 136)
        Me.GroupBox2.TabIndex = 62
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Perintäkulut"
        '
        'txtCollectionCost
        '
        Me.txtCollectionCost.Location = New System.Drawing.Point(126, 93)
        Me.txtCollectionCost.Name = "txtCollectionCost"
        Me.txtCollectionCost.Size = New System.Drawing.Size(120, 20)
        Me.txtCollectionCost.TabIndex = 91
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(80, 96)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(39, 13)
        Me.Label14.TabIndex = 92
        Me.Label14.Text = "à-hinta"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCollectionAccount
        '
        Me.txtCollectionAccount.Location = New System.Drawing.Point(126, 67)
        Me.txtCollectionAccount.Name = "txtCollectionAccount"
        Me.txtCollectionAccount.Size = New System.Drawing.Size(121, 20)
        Me.txtCollectionAccount.TabIndex = 90
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(100, 70)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(20, 13)
        Me.Label12.TabIndex = 89
        Me.Label12.Text = "Tili"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCollectionMessage
        '
        Me.txtCollectionMessage.Location = New System.Drawing.Point(128, 41)
        Me.txtCollectionMessage.Name = "txtCollectionMessage"
        Me.txtCollectionMessage.Size = New System.Drawing.Size(264, 20)
        Me.txtCollectionMessage.TabIndex = 87
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(88, 48)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 13)
        Me.Label13.TabIndex = 88
        Me.Label13.Text = "Selite"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkAddCollectionPenalty
        '
        Me.chkAddCollectionPenalty.AutoSize = True
        Me.chkAddCollectionPenalty.Location = New System.Drawing.Point(6, 19)
        Me.chkAddCollectionPenalty.Name = "chkAddCollectionPenalty"
        Me.chkAddCollectionPenalty.Size = New System.Drawing.Size(109, 17)
        Me.chkAddCollectionPenalty.TabIndex = 1
        Me.chkAddCollectionPenalty.Tag = "#SAVE#"
        Me.chkAddCollectionPenalty.Text = "Lisää perintäkulut"
        Me.chkAddCollectionPenalty.UseVisualStyleBackColor = True
        '
        'fPrintInvoiceReminder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(452, 379)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNumbers)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(400, 111)
        Me.Name = "fPrintInvoiceReminder"
        Me.Text = "Tulosta maksukehotus"
        Me.Controls.SetChildIndex(Me.txtNumbers, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNumbers As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAddDelayPenalty As System.Windows.Forms.CheckBox
    Friend WithEvents chkAddCollectionPenalty As System.Windows.Forms.CheckBox
    Friend WithEvents txtBankDelayDays As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDelayPenaltyInterest As System.Windows.Forms.TextBox
    Friend WithEvents txtDelayPenaltyAccount As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents dtpDelayPenaltyDateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtCollectionCost As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtCollectionAccount As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtCollectionMessage As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDelayPenaltyAmount As System.Windows.Forms.TextBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fPaymentMethodSelection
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fPaymentMethodSelection))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtInvoiceTotal = New System.Windows.Forms.TextBox()
        Me.txtCashAmount = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtBankCardAmount = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtInvoiceAmountRemaining = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbAccountCash = New System.Windows.Forms.ComboBox()
        Me.cmbAccountBankCard = New System.Windows.Forms.ComboBox()
        Me.txtRounding = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(286, 147)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(114, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "Tulosta käteiskuitti"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(33, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Laskua avoinna"
        '
        'txtInvoiceTotal
        '
        Me.txtInvoiceTotal.Location = New System.Drawing.Point(122, 6)
        Me.txtInvoiceTotal.Name = "txtInvoiceTotal"
        Me.txtInvoiceTotal.ReadOnly = True
        Me.txtInvoiceTotal.Size = New System.Drawing.Size(105, 20)
        Me.txtInvoiceTotal.TabIndex = 7
        Me.txtInvoiceTotal.TabStop = False
        Me.txtInvoiceTotal.Tag = ""
        '
        'txtCashAmount
        '
        Me.txtCashAmount.Location = New System.Drawing.Point(122, 57)
        Me.txtCashAmount.Name = "txtCashAmount"
        Me.txtCashAmount.Size = New System.Drawing.Size(105, 20)
        Me.txtCashAmount.TabIndex = 7
        Me.txtCashAmount.Tag = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(67, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Käteinen"
        '
        'txtBankCardAmount
        '
        Me.txtBankCardAmount.Location = New System.Drawing.Point(122, 83)
        Me.txtBankCardAmount.Name = "txtBankCardAmount"
        Me.txtBankCardAmount.Size = New System.Drawing.Size(105, 20)
        Me.txtBankCardAmount.TabIndex = 11
        Me.txtBankCardAmount.Tag = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(88, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Muu"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(242, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Tili"
        '
        'txtInvoiceAmountRemaining
        '
        Me.txtInvoiceAmountRemaining.Location = New System.Drawing.Point(122, 125)
        Me.txtInvoiceAmountRemaining.Name = "txtInvoiceAmountRemaining"
        Me.txtInvoiceAmountRemaining.ReadOnly = True
        Me.txtInvoiceAmountRemaining.Size = New System.Drawing.Size(105, 20)
        Me.txtInvoiceAmountRemaining.TabIndex = 16
        Me.txtInvoiceAmountRemaining.TabStop = False
        Me.txtInvoiceAmountRemaining.Tag = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(42, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Jää avoimeksi"
        '
        'cmbAccountCash
        '
        Me.cmbAccountCash.FormattingEnabled = True
        Me.cmbAccountCash.Location = New System.Drawing.Point(245, 57)
        Me.cmbAccountCash.Name = "cmbAccountCash"
        Me.cmbAccountCash.Size = New System.Drawing.Size(155, 21)
        Me.cmbAccountCash.TabIndex = 9
        Me.cmbAccountCash.Tag = "#SAVE# #SAVEVALUE#"
        Me.cmbAccountCash.Text = "KASSA"
        '
        'cmbAccountBankCard
        '
        Me.cmbAccountBankCard.FormattingEnabled = True
        Me.cmbAccountBankCard.Location = New System.Drawing.Point(245, 84)
        Me.cmbAccountBankCard.Name = "cmbAccountBankCard"
        Me.cmbAccountBankCard.Size = New System.Drawing.Size(155, 21)
        Me.cmbAccountBankCard.TabIndex = 13
        Me.cmbAccountBankCard.Tag = "#SAVE# #SAVEVALUE#"
        Me.cmbAccountBankCard.Text = "PANKKIKORTTI"
        '
        'txtRounding
        '
        Me.txtRounding.Location = New System.Drawing.Point(122, 32)
        Me.txtRounding.Name = "txtRounding"
        Me.txtRounding.Size = New System.Drawing.Size(105, 20)
        Me.txtRounding.TabIndex = 18
        Me.txtRounding.Tag = ""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(68, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Pyöristys"
        '
        'fPaymentMethodSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(412, 182)
        Me.Controls.Add(Me.txtRounding)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbAccountBankCard)
        Me.Controls.Add(Me.cmbAccountCash)
        Me.Controls.Add(Me.txtInvoiceAmountRemaining)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtBankCardAmount)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtCashAmount)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtInvoiceTotal)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(374, 220)
        Me.Name = "fPaymentMethodSelection"
        Me.Text = "Valitse maksutapa"
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtInvoiceTotal, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtCashAmount, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtBankCardAmount, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtInvoiceAmountRemaining, 0)
        Me.Controls.SetChildIndex(Me.cmbAccountCash, 0)
        Me.Controls.SetChildIndex(Me.cmbAccountBankCard, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.txtRounding, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtInvoiceTotal As TextBox
    Friend WithEvents txtCashAmount As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtBankCardAmount As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtInvoiceAmountRemaining As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmbAccountCash As ComboBox
    Friend WithEvents cmbAccountBankCard As ComboBox
    Friend WithEvents txtRounding As TextBox
    Friend WithEvents Label6 As Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fApixSendInvoices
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fApixSendInvoices))
        Me.txtOurReference = New System.Windows.Forms.TextBox()
        Me.txtProductCodefdf = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.txtMark = New System.Windows.Forms.TextBox()
        Me.txtYourReference = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnApixHistory = New System.Windows.Forms.Button()
        Me.btnBuyStamps = New System.Windows.Forms.Button()
        Me.btnUpdateStamps = New System.Windows.Forms.Button()
        Me.lblStampAmount = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lblSendPrice = New System.Windows.Forms.Label()
        Me.btnCheckPrice = New System.Windows.Forms.Button()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grdInvoices = New System.Windows.Forms.DataGridView()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.grdInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtOurReference
        '
        Me.txtOurReference.Location = New System.Drawing.Point(86, 58)
        Me.txtOurReference.Name = "txtOurReference"
        Me.txtOurReference.Size = New System.Drawing.Size(142, 20)
        Me.txtOurReference.TabIndex = 59
        '
        'txtProductCodefdf
        '
        Me.txtProductCodefdf.Location = New System.Drawing.Point(86, 58)
        Me.txtProductCodefdf.Name = "txtProductCodefdf"
        Me.txtProductCodefdf.Size = New System.Drawing.Size(142, 20)
        Me.txtProductCodefdf.TabIndex = 59
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(86, 146)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(142, 20)
        Me.TextBox2.TabIndex = 63
        Me.TextBox2.Tag = "[Product.ProductStockAmount]"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(86, 122)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(142, 20)
        Me.TextBox1.TabIndex = 61
        Me.TextBox1.Tag = "[Product.ProductTaxPercentage]"
        '
        'txtMark
        '
        Me.txtMark.Location = New System.Drawing.Point(86, 100)
        Me.txtMark.Name = "txtMark"
        Me.txtMark.Size = New System.Drawing.Size(142, 20)
        Me.txtMark.TabIndex = 57
        Me.txtMark.Tag = "[Product.ProductPrice]"
        '
        'txtYourReference
        '
        Me.txtYourReference.Location = New System.Drawing.Point(86, 79)
        Me.txtYourReference.Name = "txtYourReference"
        Me.txtYourReference.Size = New System.Drawing.Size(142, 20)
        Me.txtYourReference.TabIndex = 58
        Me.txtYourReference.Tag = "[Product.ProductName]"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.grdInvoices)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 97)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(878, 174)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Lähettämättömät laskut"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnApixHistory)
        Me.GroupBox1.Controls.Add(Me.btnBuyStamps)
        Me.GroupBox1.Controls.Add(Me.btnUpdateStamps)
        Me.GroupBox1.Controls.Add(Me.lblStampAmount)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 277)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(259, 136)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Apix verkkopostimerkkien saldo"
        '
        'btnApixHistory
        '
        Me.btnApixHistory.Location = New System.Drawing.Point(90, 107)
        Me.btnApixHistory.Name = "btnApixHistory"
        Me.btnApixHistory.Size = New System.Drawing.Size(75, 23)
        Me.btnApixHistory.TabIndex = 5
        Me.btnApixHistory.Text = "Ostohistoria"
        Me.btnApixHistory.UseVisualStyleBackColor = True
        '
        'btnBuyStamps
        '
        Me.btnBuyStamps.Location = New System.Drawing.Point(9, 107)
        Me.btnBuyStamps.Name = "btnBuyStamps"
        Me.btnBuyStamps.Size = New System.Drawing.Size(75, 23)
        Me.btnBuyStamps.TabIndex = 4
        Me.btnBuyStamps.Text = "Osta lisää"
        Me.btnBuyStamps.UseVisualStyleBackColor = True
        '
        'btnUpdateStamps
        '
        Me.btnUpdateStamps.Location = New System.Drawing.Point(171, 107)
        Me.btnUpdateStamps.Name = "btnUpdateStamps"
        Me.btnUpdateStamps.Size = New System.Drawing.Size(75, 23)
        Me.btnUpdateStamps.TabIndex = 3
        Me.btnUpdateStamps.Text = "Päivitä"
        Me.btnUpdateStamps.UseVisualStyleBackColor = True
        '
        'lblStampAmount
        '
        Me.lblStampAmount.AutoSize = True
        Me.lblStampAmount.Location = New System.Drawing.Point(6, 28)
        Me.lblStampAmount.Name = "lblStampAmount"
        Me.lblStampAmount.Size = New System.Drawing.Size(109, 13)
        Me.lblStampAmount.TabIndex = 0
        Me.lblStampAmount.Text = "Verkkopostimerkkejä:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnSearch)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(393, 79)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Haku"
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(6, 19)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 0
        Me.btnSearch.Text = "Hae"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(6, 107)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(289, 23)
        Me.ProgressBar1.TabIndex = 4
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.lblSendPrice)
        Me.GroupBox4.Controls.Add(Me.btnCheckPrice)
        Me.GroupBox4.Controls.Add(Me.btnSend)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.ProgressBar1)
        Me.GroupBox4.Location = New System.Drawing.Point(274, 277)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(301, 136)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Lähettäminen"
        '
        'lblSendPrice
        '
        Me.lblSendPrice.AutoSize = True
        Me.lblSendPrice.Location = New System.Drawing.Point(6, 63)
        Me.lblSendPrice.Name = "lblSendPrice"
        Me.lblSendPrice.Size = New System.Drawing.Size(192, 13)
        Me.lblSendPrice.TabIndex = 8
        Me.lblSendPrice.Text = "Lähetyksen hinta: - verkkopostimerkkiä"
        '
        'btnCheckPrice
        '
        Me.btnCheckPrice.Location = New System.Drawing.Point(9, 28)
        Me.btnCheckPrice.Name = "btnCheckPrice"
        Me.btnCheckPrice.Size = New System.Drawing.Size(100, 23)
        Me.btnCheckPrice.TabIndex = 7
        Me.btnCheckPrice.Text = "Tarkista hinta"
        Me.btnCheckPrice.UseVisualStyleBackColor = True
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(220, 28)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(75, 23)
        Me.btnSend.TabIndex = 6
        Me.btnSend.Text = "Lähetä"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 91)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Edistyminen"
        '
        'grdInvoices
        '
        Me.grdInvoices.AllowUserToAddRows = False
        Me.grdInvoices.AllowUserToDeleteRows = False
        Me.grdInvoices.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdInvoices.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdInvoices.Location = New System.Drawing.Point(9, 18)
        Me.grdInvoices.Name = "grdInvoices"
        Me.grdInvoices.Size = New System.Drawing.Size(863, 150)
        Me.grdInvoices.TabIndex = 7
        '
        'fApixSendInvoices
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 420)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(900, 300)
        Me.Name = "fApixSendInvoices"
        Me.Text = "Apix e-laskujen lähetys"
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.Controls.SetChildIndex(Me.GroupBox4, 0)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.grdInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtOurReference As System.Windows.Forms.TextBox
    Friend WithEvents txtProductCodefdf As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents txtMark As System.Windows.Forms.TextBox
    Friend WithEvents txtYourReference As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblStampAmount As System.Windows.Forms.Label
    Friend WithEvents btnUpdateStamps As System.Windows.Forms.Button
    Friend WithEvents btnBuyStamps As System.Windows.Forms.Button
    Friend WithEvents btnApixHistory As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnCheckPrice As System.Windows.Forms.Button
    Friend WithEvents lblSendPrice As System.Windows.Forms.Label
    Friend WithEvents grdInvoices As System.Windows.Forms.DataGridView
End Class

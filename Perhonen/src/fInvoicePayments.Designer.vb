<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fInvoicePayments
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fInvoicePayments))
        Me.txtOurReference = New System.Windows.Forms.TextBox
        Me.txtProductCodefdf = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.txtMark = New System.Windows.Forms.TextBox
        Me.txtYourReference = New System.Windows.Forms.TextBox
        Me.grdPayments = New System.Windows.Forms.DataGridView
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.grdPaymentsInvoicePenalties = New System.Windows.Forms.DataGridView
        CType(Me.grdPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.grdPaymentsInvoicePenalties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'grdPayments
        '
        Me.grdPayments.AllowUserToAddRows = False
        Me.grdPayments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPayments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPayments.Location = New System.Drawing.Point(0, 0)
        Me.grdPayments.Name = "grdPayments"
        Me.grdPayments.Size = New System.Drawing.Size(452, 112)
        Me.grdPayments.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.grdPayments)
        Me.SplitContainer1.Panel1MinSize = 50
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.grdPaymentsInvoicePenalties)
        Me.SplitContainer1.Panel2MinSize = 50
        Me.SplitContainer1.Size = New System.Drawing.Size(452, 225)
        Me.SplitContainer1.SplitterDistance = 112
        Me.SplitContainer1.TabIndex = 1
        '
        'grdPaymentsInvoicePenalties
        '
        Me.grdPaymentsInvoicePenalties.AllowUserToAddRows = False
        Me.grdPaymentsInvoicePenalties.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPaymentsInvoicePenalties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPaymentsInvoicePenalties.Location = New System.Drawing.Point(0, 0)
        Me.grdPaymentsInvoicePenalties.Name = "grdPaymentsInvoicePenalties"
        Me.grdPaymentsInvoicePenalties.Size = New System.Drawing.Size(452, 109)
        Me.grdPaymentsInvoicePenalties.TabIndex = 1
        '
        'fInvoicePayments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(452, 225)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(468, 263)
        Me.Name = "fInvoicePayments"
        Me.Text = "Laskun suoritukset"
        Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
        CType(Me.grdPayments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.grdPaymentsInvoicePenalties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtOurReference As System.Windows.Forms.TextBox
    Friend WithEvents txtProductCodefdf As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents txtMark As System.Windows.Forms.TextBox
    Friend WithEvents txtYourReference As System.Windows.Forms.TextBox
    Friend WithEvents grdPayments As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents grdPaymentsInvoicePenalties As System.Windows.Forms.DataGridView
End Class

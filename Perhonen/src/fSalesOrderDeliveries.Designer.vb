<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fSalesOrderDeliveries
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fSalesOrderDeliveries))
        Me.txtOurReference = New System.Windows.Forms.TextBox()
        Me.txtProductCodefdf = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.txtMark = New System.Windows.Forms.TextBox()
        Me.txtYourReference = New System.Windows.Forms.TextBox()
        Me.grdPreviousSalesOrderDeliveries = New System.Windows.Forms.DataGridView()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.grdSalesOrderRows = New System.Windows.Forms.DataGridView()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbutDeliver = New System.Windows.Forms.ToolStripButton()
        Me.tsbutDeliverAndInvoice = New System.Windows.Forms.ToolStripButton()
        CType(Me.grdPreviousSalesOrderDeliveries, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.grdSalesOrderRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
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
        'grdPreviousSalesOrderDeliveries
        '
        Me.grdPreviousSalesOrderDeliveries.AllowUserToAddRows = False
        Me.grdPreviousSalesOrderDeliveries.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPreviousSalesOrderDeliveries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPreviousSalesOrderDeliveries.Location = New System.Drawing.Point(0, 0)
        Me.grdPreviousSalesOrderDeliveries.Name = "grdPreviousSalesOrderDeliveries"
        Me.grdPreviousSalesOrderDeliveries.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdPreviousSalesOrderDeliveries.Size = New System.Drawing.Size(884, 169)
        Me.grdPreviousSalesOrderDeliveries.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.grdSalesOrderRows)
        Me.SplitContainer1.Panel1MinSize = 150
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.grdPreviousSalesOrderDeliveries)
        Me.SplitContainer1.Panel2MinSize = 50
        Me.SplitContainer1.Size = New System.Drawing.Size(884, 336)
        Me.SplitContainer1.SplitterDistance = 163
        Me.SplitContainer1.TabIndex = 1
        '
        'grdSalesOrderRows
        '
        Me.grdSalesOrderRows.AllowUserToAddRows = False
        Me.grdSalesOrderRows.AllowUserToDeleteRows = False
        Me.grdSalesOrderRows.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSalesOrderRows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSalesOrderRows.Location = New System.Drawing.Point(0, 0)
        Me.grdSalesOrderRows.Name = "grdSalesOrderRows"
        Me.grdSalesOrderRows.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdSalesOrderRows.Size = New System.Drawing.Size(884, 163)
        Me.grdSalesOrderRows.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbutDeliver, Me.tsbutDeliverAndInvoice})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 337)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(884, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbutDeliver
        '
        Me.tsbutDeliver.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbutDeliver.Image = CType(resources.GetObject("tsbutDeliver.Image"), System.Drawing.Image)
        Me.tsbutDeliver.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbutDeliver.Name = "tsbutDeliver"
        Me.tsbutDeliver.Size = New System.Drawing.Size(52, 22)
        Me.tsbutDeliver.Text = "Toimita"
        Me.tsbutDeliver.Visible = False
        '
        'tsbutDeliverAndInvoice
        '
        Me.tsbutDeliverAndInvoice.Image = CType(resources.GetObject("tsbutDeliverAndInvoice.Image"), System.Drawing.Image)
        Me.tsbutDeliverAndInvoice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbutDeliverAndInvoice.Name = "tsbutDeliverAndInvoice"
        Me.tsbutDeliverAndInvoice.Size = New System.Drawing.Size(120, 22)
        Me.tsbutDeliverAndInvoice.Text = "Toimita ja laskuta"
        '
        'fSalesOrderDeliveries
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 362)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(900, 300)
        Me.Name = "fSalesOrderDeliveries"
        Me.Text = "Toimitus"
        Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
        Me.Controls.SetChildIndex(Me.ToolStrip1, 0)
        CType(Me.grdPreviousSalesOrderDeliveries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.grdSalesOrderRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtOurReference As TextBox
    Friend WithEvents txtProductCodefdf As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents txtMark As TextBox
    Friend WithEvents txtYourReference As TextBox
    Friend WithEvents grdPreviousSalesOrderDeliveries As DataGridView
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents grdSalesOrderRows As DataGridView
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents tsbutDeliver As ToolStripButton
    Friend WithEvents tsbutDeliverAndInvoice As System.Windows.Forms.ToolStripButton
End Class

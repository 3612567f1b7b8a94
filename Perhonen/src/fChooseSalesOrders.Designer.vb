<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fChooseSalesOrders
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fChooseSalesOrders))
        Me.Cachedopeninvoices1 = New Report.Cachedopeninvoices()
        Me.Cachedopeninvoices2 = New Report.Cachedopeninvoices()
        Me.grdSalesOrders = New System.Windows.Forms.DataGridView()
        Me.grdSalesOrderRows = New System.Windows.Forms.DataGridView()
        Me.btnOK = New System.Windows.Forms.Button()
        CType(Me.grdSalesOrders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSalesOrderRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdSalesOrders
        '
        Me.grdSalesOrders.AllowUserToAddRows = False
        Me.grdSalesOrders.AllowUserToDeleteRows = False
        Me.grdSalesOrders.AllowUserToOrderColumns = True
        Me.grdSalesOrders.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSalesOrders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSalesOrders.Location = New System.Drawing.Point(4, 2)
        Me.grdSalesOrders.Name = "grdSalesOrders"
        Me.grdSalesOrders.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdSalesOrders.Size = New System.Drawing.Size(530, 196)
        Me.grdSalesOrders.TabIndex = 1
        '
        'grdSalesOrderRows
        '
        Me.grdSalesOrderRows.AllowUserToAddRows = False
        Me.grdSalesOrderRows.AllowUserToDeleteRows = False
        Me.grdSalesOrderRows.AllowUserToOrderColumns = True
        Me.grdSalesOrderRows.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSalesOrderRows.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSalesOrderRows.Location = New System.Drawing.Point(4, 204)
        Me.grdSalesOrderRows.Name = "grdSalesOrderRows"
        Me.grdSalesOrderRows.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdSalesOrderRows.Size = New System.Drawing.Size(530, 210)
        Me.grdSalesOrderRows.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(12, 420)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(110, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "Tallenna valitut"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'fChooseSalesOrders
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(538, 449)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grdSalesOrderRows)
        Me.Controls.Add(Me.grdSalesOrders)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(100, 100)
        Me.Name = "fChooseSalesOrders"
        Me.Tag = ""
        Me.Text = "Myyntitilaukset"
        Me.Controls.SetChildIndex(Me.grdSalesOrders, 0)
        Me.Controls.SetChildIndex(Me.grdSalesOrderRows, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        CType(Me.grdSalesOrders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSalesOrderRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cachedopeninvoices1 As Report.Cachedopeninvoices
    Friend WithEvents Cachedopeninvoices2 As Report.Cachedopeninvoices
    Protected WithEvents grdSalesOrders As System.Windows.Forms.DataGridView
    Protected WithEvents grdSalesOrderRows As System.Windows.Forms.DataGridView
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fPurchaseLedger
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fPurchaseLedger))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.grdPurchaseInvoices = New System.Windows.Forms.DataGridView()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuActions = New System.Windows.Forms.ToolStripMenuItem()
        Me.MuodostaMaksatusaineistoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SkannatutTiedostotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.OstovelatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.grdPurchaseInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.grdPurchaseInvoices, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSearch, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 24)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 87.5!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(839, 453)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'grdPurchaseInvoices
        '
        Me.grdPurchaseInvoices.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPurchaseInvoices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPurchaseInvoices.Location = New System.Drawing.Point(3, 57)
        Me.grdPurchaseInvoices.Name = "grdPurchaseInvoices"
        Me.grdPurchaseInvoices.Size = New System.Drawing.Size(833, 372)
        Me.grdPurchaseInvoices.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuActions, Me.mnuPrint, Me.mnuShow})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(839, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuActions
        '
        Me.mnuActions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MuodostaMaksatusaineistoToolStripMenuItem, Me.SkannatutTiedostotToolStripMenuItem})
        Me.mnuActions.Image = CType(resources.GetObject("mnuActions.Image"), System.Drawing.Image)
        Me.mnuActions.Name = "mnuActions"
        Me.mnuActions.Size = New System.Drawing.Size(90, 20)
        Me.mnuActions.Text = "Toiminnot"
        '
        'MuodostaMaksatusaineistoToolStripMenuItem
        '
        Me.MuodostaMaksatusaineistoToolStripMenuItem.Image = CType(resources.GetObject("MuodostaMaksatusaineistoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MuodostaMaksatusaineistoToolStripMenuItem.Name = "MuodostaMaksatusaineistoToolStripMenuItem"
        Me.MuodostaMaksatusaineistoToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.MuodostaMaksatusaineistoToolStripMenuItem.Text = "Muodosta maksatusaineisto"
        '
        'SkannatutTiedostotToolStripMenuItem
        '
        Me.SkannatutTiedostotToolStripMenuItem.Name = "SkannatutTiedostotToolStripMenuItem"
        Me.SkannatutTiedostotToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.SkannatutTiedostotToolStripMenuItem.Text = "Skannatut tiedostot..."
        '
        'mnuPrint
        '
        Me.mnuPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OstovelatToolStripMenuItem})
        Me.mnuPrint.Image = CType(resources.GetObject("mnuPrint.Image"), System.Drawing.Image)
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(74, 20)
        Me.mnuPrint.Text = "Tulosta"
        '
        'OstovelatToolStripMenuItem
        '
        Me.OstovelatToolStripMenuItem.Image = CType(resources.GetObject("OstovelatToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OstovelatToolStripMenuItem.Name = "OstovelatToolStripMenuItem"
        Me.OstovelatToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.OstovelatToolStripMenuItem.Text = "Ostovelat..."
        '
        'mnuShow
        '
        Me.mnuShow.Image = CType(resources.GetObject("mnuShow.Image"), System.Drawing.Image)
        Me.mnuShow.Name = "mnuShow"
        Me.mnuShow.Size = New System.Drawing.Size(66, 20)
        Me.mnuShow.Text = "Näytä"
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(3, 3)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 1
        Me.btnSearch.Text = "Hae"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'fPurchaseLedger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(839, 477)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fPurchaseLedger"
        Me.Text = "Ostoreskontra"
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.grdPurchaseInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents grdPurchaseInvoices As DataGridView
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents mnuActions As ToolStripMenuItem
    Friend WithEvents MuodostaMaksatusaineistoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuPrint As ToolStripMenuItem
    Friend WithEvents OstovelatToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuShow As ToolStripMenuItem
    Friend WithEvents SkannatutTiedostotToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnSearch As Button
End Class

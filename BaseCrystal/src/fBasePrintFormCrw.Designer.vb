<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fBasePrintFormCrw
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fBasePrintFormCrw))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlReport = New System.Windows.Forms.Panel()
        Me.comReport = New System.Windows.Forms.ComboBox()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.btnToScreen = New System.Windows.Forms.ToolStripButton()
        Me.btnToEmail = New System.Windows.Forms.ToolStripButton()
        Me.btnToFile = New System.Windows.Forms.ToolStripButton()
        Me.btnToPrinter = New System.Windows.Forms.ToolStripButton()
        Me.pnlReportConditions = New System.Windows.Forms.Panel()
        Me.btnShowSqlQuery = New System.Windows.Forms.ToolStripButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlReport.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnlReport, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(458, 29)
        Me.TableLayoutPanel1.TabIndex = 60
        '
        'pnlReport
        '
        Me.pnlReport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlReport.Controls.Add(Me.comReport)
        Me.pnlReport.Location = New System.Drawing.Point(0, 0)
        Me.pnlReport.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlReport.Name = "pnlReport"
        Me.pnlReport.Size = New System.Drawing.Size(458, 28)
        Me.pnlReport.TabIndex = 58
        '
        'comReport
        '
        Me.comReport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comReport.FormattingEnabled = True
        Me.comReport.Location = New System.Drawing.Point(3, 3)
        Me.comReport.Name = "comReport"
        Me.comReport.Size = New System.Drawing.Size(452, 21)
        Me.comReport.TabIndex = 6
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnToScreen, Me.btnToEmail, Me.btnToFile, Me.btnToPrinter, Me.btnShowSqlQuery})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 179)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(458, 25)
        Me.ToolStrip2.TabIndex = 1
        '
        'btnToScreen
        '
        Me.btnToScreen.Image = CType(resources.GetObject("btnToScreen.Image"), System.Drawing.Image)
        Me.btnToScreen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnToScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnToScreen.Name = "btnToScreen"
        Me.btnToScreen.Size = New System.Drawing.Size(77, 22)
        Me.btnToScreen.Text = "Näyttöön"
        '
        'btnToEmail
        '
        Me.btnToEmail.Image = CType(resources.GetObject("btnToEmail.Image"), System.Drawing.Image)
        Me.btnToEmail.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnToEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnToEmail.Name = "btnToEmail"
        Me.btnToEmail.Size = New System.Drawing.Size(95, 22)
        Me.btnToEmail.Text = "Sähköpostiin"
        '
        'btnToFile
        '
        Me.btnToFile.Image = CType(resources.GetObject("btnToFile.Image"), System.Drawing.Image)
        Me.btnToFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnToFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnToFile.Name = "btnToFile"
        Me.btnToFile.Size = New System.Drawing.Size(87, 22)
        Me.btnToFile.Text = "Tiedostoon"
        '
        'btnToPrinter
        '
        Me.btnToPrinter.Image = CType(resources.GetObject("btnToPrinter.Image"), System.Drawing.Image)
        Me.btnToPrinter.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnToPrinter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnToPrinter.Name = "btnToPrinter"
        Me.btnToPrinter.Size = New System.Drawing.Size(94, 22)
        Me.btnToPrinter.Text = "Kirjoittimelle"
        '
        'pnlReportConditions
        '
        Me.pnlReportConditions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlReportConditions.Location = New System.Drawing.Point(0, 29)
        Me.pnlReportConditions.Name = "pnlReportConditions"
        Me.pnlReportConditions.Size = New System.Drawing.Size(458, 150)
        Me.pnlReportConditions.TabIndex = 61
        '
        'btnShowSqlQuery
        '
        Me.btnShowSqlQuery.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnShowSqlQuery.Image = CType(resources.GetObject("btnShowSqlQuery.Image"), System.Drawing.Image)
        Me.btnShowSqlQuery.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnShowSqlQuery.Name = "btnShowSqlQuery"
        Me.btnShowSqlQuery.Size = New System.Drawing.Size(23, 22)
        Me.btnShowSqlQuery.Text = "Show sql-query"
        '
        'fBasePrintFormCrw
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ClientSize = New System.Drawing.Size(458, 204)
        Me.Controls.Add(Me.pnlReportConditions)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(400, 229)
        Me.Name = "fBasePrintFormCrw"
        Me.Text = "Tulosta"
        Me.Controls.SetChildIndex(Me.ToolStrip2, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.Controls.SetChildIndex(Me.pnlReportConditions, 0)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlReport.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip2 As ToolStrip
    Friend WithEvents btnToScreen As ToolStripButton
    Friend WithEvents btnToEmail As ToolStripButton
    Friend WithEvents btnToFile As ToolStripButton
    Friend WithEvents btnToPrinter As ToolStripButton
    Friend WithEvents comReport As ComboBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents pnlReport As Panel
    Friend WithEvents pnlReportConditions As Panel
    Friend WithEvents btnShowSqlQuery As ToolStripButton
End Class

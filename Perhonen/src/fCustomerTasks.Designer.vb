<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fCustomerTasks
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fCustomerTasks))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Aihe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kuvaus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tila = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.popMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NäytäTehtävänTiedotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KopioiUudeksiTehtäväksiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KopioiUsealleAsiakkaalleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.KopioiUudeksiToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator()
        Me.NäytäAsiakkaanTiedotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popMenu1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Aihe, Me.Kuvaus, Me.Tila, Me.Column3, Me.Column1})
        Me.DataGridView1.ContextMenuStrip = Me.popMenu1
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(644, 384)
        Me.DataGridView1.TabIndex = 0
        '
        'Aihe
        '
        Me.Aihe.HeaderText = "Aihe"
        Me.Aihe.Name = "Aihe"
        '
        'Kuvaus
        '
        Me.Kuvaus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Kuvaus.HeaderText = "Kuvaus"
        Me.Kuvaus.Name = "Kuvaus"
        '
        'Tila
        '
        Me.Tila.HeaderText = "Tila"
        Me.Tila.Items.AddRange(New Object() {"Kirjattu", "Meneillään", "Valmis"})
        Me.Tila.Name = "Tila"
        '
        'Column3
        '
        Me.Column3.HeaderText = "Asiakas"
        Me.Column3.Name = "Column3"
        '
        'Column1
        '
        Me.Column1.HeaderText = "Deadline"
        Me.Column1.Name = "Column1"
        '
        'popMenu1
        '
        Me.popMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NäytäTehtävänTiedotToolStripMenuItem, Me.KopioiUudeksiTehtäväksiToolStripMenuItem, Me.KopioiUsealleAsiakkaalleToolStripMenuItem1, Me.KopioiUudeksiToolStripMenuItem, Me.NäytäAsiakkaanTiedotToolStripMenuItem})
        Me.popMenu1.Name = "popMenu1"
        Me.popMenu1.Size = New System.Drawing.Size(209, 98)
        Me.popMenu1.Text = "Näytä asiakkaan tiedot"
        '
        'NäytäTehtävänTiedotToolStripMenuItem
        '
        Me.NäytäTehtävänTiedotToolStripMenuItem.Name = "NäytäTehtävänTiedotToolStripMenuItem"
        Me.NäytäTehtävänTiedotToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.NäytäTehtävänTiedotToolStripMenuItem.Text = "Näytä tehtävä"
        '
        'KopioiUudeksiTehtäväksiToolStripMenuItem
        '
        Me.KopioiUudeksiTehtäväksiToolStripMenuItem.Name = "KopioiUudeksiTehtäväksiToolStripMenuItem"
        Me.KopioiUudeksiTehtäväksiToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.KopioiUudeksiTehtäväksiToolStripMenuItem.Text = "Kopioi uudeksi tehtäväksi"
        '
        'KopioiUsealleAsiakkaalleToolStripMenuItem1
        '
        Me.KopioiUsealleAsiakkaalleToolStripMenuItem1.Name = "KopioiUsealleAsiakkaalleToolStripMenuItem1"
        Me.KopioiUsealleAsiakkaalleToolStripMenuItem1.Size = New System.Drawing.Size(208, 22)
        Me.KopioiUsealleAsiakkaalleToolStripMenuItem1.Text = "Kopioi usealle asiakkaalle"
        '
        'KopioiUudeksiToolStripMenuItem
        '
        Me.KopioiUudeksiToolStripMenuItem.Name = "KopioiUudeksiToolStripMenuItem"
        Me.KopioiUudeksiToolStripMenuItem.Size = New System.Drawing.Size(205, 6)
        '
        'NäytäAsiakkaanTiedotToolStripMenuItem
        '
        Me.NäytäAsiakkaanTiedotToolStripMenuItem.Name = "NäytäAsiakkaanTiedotToolStripMenuItem"
        Me.NäytäAsiakkaanTiedotToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.NäytäAsiakkaanTiedotToolStripMenuItem.Text = "Näytä asiakkaan tiedot"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(576, 412)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Sulje"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DataGridView1)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(650, 403)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Asiakkaan tehtävät"
        '
        'fCustomerTasks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(657, 447)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fCustomerTasks"
        Me.Text = "Tehtävät"
        Me.Controls.SetChildIndex(Me.Button1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popMenu1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Aihe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kuvaus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tila As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents popMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NäytäAsiakkaanTiedotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KopioiUudeksiToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NäytäTehtävänTiedotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KopioiUudeksiTehtäväksiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KopioiUsealleAsiakkaalleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fRowImport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fRowImport))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grdCombinedRows = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.grdImportedRows = New System.Windows.Forms.DataGridView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.tsbutCreateInvoice = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbutCombineRows = New System.Windows.Forms.ToolStripButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFileLocation = New System.Windows.Forms.TextBox()
        Me.btnBrowseFile = New System.Windows.Forms.Button()
        Me.btnReadFile = New System.Windows.Forms.Button()
        Me.Valittu = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Käyttäjä = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Asiakas = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Projekti = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kuvaus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Päivämäärä = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kesto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grdCombinedRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.grdImportedRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStrip3, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStrip1, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 45)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 66.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1059, 465)
        Me.TableLayoutPanel1.TabIndex = 12
        '
        'Panel1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 2)
        Me.Panel1.Controls.Add(Me.grdCombinedRows)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 306)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1053, 135)
        Me.Panel1.TabIndex = 3
        '
        'grdCombinedRows
        '
        Me.grdCombinedRows.AllowUserToAddRows = False
        Me.grdCombinedRows.AllowUserToDeleteRows = False
        Me.grdCombinedRows.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdCombinedRows.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCombinedRows.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6})
        Me.grdCombinedRows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCombinedRows.Location = New System.Drawing.Point(0, 0)
        Me.grdCombinedRows.Name = "grdCombinedRows"
        Me.grdCombinedRows.Size = New System.Drawing.Size(1053, 135)
        Me.grdCombinedRows.TabIndex = 3
        Me.grdCombinedRows.Tag = ""
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.grdImportedRows)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(903, 277)
        Me.Panel2.TabIndex = 1
        '
        'grdImportedRows
        '
        Me.grdImportedRows.AllowUserToAddRows = False
        Me.grdImportedRows.AllowUserToDeleteRows = False
        Me.grdImportedRows.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdImportedRows.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdImportedRows.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Valittu, Me.Käyttäjä, Me.Asiakas, Me.Projekti, Me.Kuvaus, Me.Päivämäärä, Me.Kesto})
        Me.grdImportedRows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdImportedRows.Location = New System.Drawing.Point(0, 0)
        Me.grdImportedRows.Name = "grdImportedRows"
        Me.grdImportedRows.Size = New System.Drawing.Size(903, 277)
        Me.grdImportedRows.TabIndex = 2
        Me.grdImportedRows.Tag = ""
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(912, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(144, 277)
        Me.Panel3.TabIndex = 2
        '
        'ToolStrip3
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.ToolStrip3, 2)
        Me.ToolStrip3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbutCreateInvoice})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 444)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(1059, 21)
        Me.ToolStrip3.TabIndex = 6
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'tsbutCreateInvoice
        '
        Me.tsbutCreateInvoice.Image = CType(resources.GetObject("tsbutCreateInvoice.Image"), System.Drawing.Image)
        Me.tsbutCreateInvoice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbutCreateInvoice.Name = "tsbutCreateInvoice"
        Me.tsbutCreateInvoice.Size = New System.Drawing.Size(111, 18)
        Me.tsbutCreateInvoice.Text = "Muodosta lasku"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbutCombineRows})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 283)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(909, 20)
        Me.ToolStrip1.TabIndex = 7
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbutCombineRows
        '
        Me.tsbutCombineRows.Image = CType(resources.GetObject("tsbutCombineRows.Image"), System.Drawing.Image)
        Me.tsbutCombineRows.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbutCombineRows.Name = "tsbutCombineRows"
        Me.tsbutCombineRows.Size = New System.Drawing.Size(99, 17)
        Me.tsbutCombineRows.Text = "Koosta valitut"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Tiedosto"
        '
        'txtFileLocation
        '
        Me.txtFileLocation.Location = New System.Drawing.Point(3, 22)
        Me.txtFileLocation.Name = "txtFileLocation"
        Me.txtFileLocation.Size = New System.Drawing.Size(475, 20)
        Me.txtFileLocation.TabIndex = 14
        Me.txtFileLocation.Tag = "#SAVE#"
        '
        'btnBrowseFile
        '
        Me.btnBrowseFile.Location = New System.Drawing.Point(484, 19)
        Me.btnBrowseFile.Name = "btnBrowseFile"
        Me.btnBrowseFile.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseFile.TabIndex = 15
        Me.btnBrowseFile.Text = "..."
        Me.btnBrowseFile.UseVisualStyleBackColor = True
        '
        'btnReadFile
        '
        Me.btnReadFile.Location = New System.Drawing.Point(565, 19)
        Me.btnReadFile.Name = "btnReadFile"
        Me.btnReadFile.Size = New System.Drawing.Size(75, 23)
        Me.btnReadFile.TabIndex = 16
        Me.btnReadFile.Text = "Lue tiedosto"
        Me.btnReadFile.UseVisualStyleBackColor = True
        '
        'Valittu
        '
        Me.Valittu.DataPropertyName = "Chosen"
        Me.Valittu.HeaderText = "Valittu"
        Me.Valittu.Name = "Valittu"
        Me.Valittu.Width = 42
        '
        'Käyttäjä
        '
        Me.Käyttäjä.DataPropertyName = "User"
        Me.Käyttäjä.HeaderText = "Käyttäjä"
        Me.Käyttäjä.Name = "Käyttäjä"
        Me.Käyttäjä.Width = 70
        '
        'Asiakas
        '
        Me.Asiakas.DataPropertyName = "Customer"
        Me.Asiakas.HeaderText = "Asiakas"
        Me.Asiakas.Name = "Asiakas"
        Me.Asiakas.Width = 69
        '
        'Projekti
        '
        Me.Projekti.DataPropertyName = "Project"
        Me.Projekti.HeaderText = "Projekti"
        Me.Projekti.Name = "Projekti"
        Me.Projekti.Width = 67
        '
        'Kuvaus
        '
        Me.Kuvaus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Kuvaus.DataPropertyName = "Description"
        Me.Kuvaus.HeaderText = "Kuvaus"
        Me.Kuvaus.Name = "Kuvaus"
        '
        'Päivämäärä
        '
        Me.Päivämäärä.DataPropertyName = "StartDate"
        Me.Päivämäärä.HeaderText = "Päivämäärä"
        Me.Päivämäärä.Name = "Päivämäärä"
        Me.Päivämäärä.Width = 88
        '
        'Kesto
        '
        Me.Kesto.DataPropertyName = "DurationHours"
        Me.Kesto.HeaderText = "Kesto"
        Me.Kesto.Name = "Kesto"
        Me.Kesto.Width = 59
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.DataPropertyName = "ChosenForInvoice"
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Laskulle"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 52
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "Customer"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Asiakas"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 69
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "Project"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Projekti"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 67
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "Description"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Kuvaus"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "StartDate"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Päivämäärä"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 88
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "DurationHours"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Kesto"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 59
        '
        'fRowImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1059, 517)
        Me.Controls.Add(Me.btnReadFile)
        Me.Controls.Add(Me.btnBrowseFile)
        Me.Controls.Add(Me.txtFileLocation)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "fRowImport"
        Me.Text = "CSV-sisäänluku"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.grdCombinedRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.grdImportedRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grdImportedRows As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbutCreateInvoice As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFileLocation As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseFile As System.Windows.Forms.Button
    Friend WithEvents btnReadFile As System.Windows.Forms.Button
    Friend WithEvents grdCombinedRows As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbutCombineRows As System.Windows.Forms.ToolStripButton
    Friend WithEvents Valittu As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Käyttäjä As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Asiakas As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Projekti As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kuvaus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Päivämäärä As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kesto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class

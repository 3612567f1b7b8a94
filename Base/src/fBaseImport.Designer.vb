<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fBaseImport
    Inherits fBaseForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fBaseImport))
        Me.cmbImportFormats = New System.Windows.Forms.ComboBox()
        Me.txtFileLocation = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnChooseFile = New System.Windows.Forms.Button()
        Me.grpImport = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkAllowInsert = New System.Windows.Forms.CheckBox()
        Me.chkAllowUpdate = New System.Windows.Forms.CheckBox()
        Me.btnCancelImport = New System.Windows.Forms.Button()
        Me.oImportProgressBar = New System.Windows.Forms.ProgressBar()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.chkPreviewEnabled = New System.Windows.Forms.CheckBox()
        Me.lblInsertCount = New System.Windows.Forms.Label()
        Me.lblUpdateCount = New System.Windows.Forms.Label()
        Me.grpImportFormats = New System.Windows.Forms.GroupBox()
        Me.btnEditImportFormat = New System.Windows.Forms.Button()
        Me.grpImport.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpImportFormats.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbImportFormats
        '
        Me.cmbImportFormats.FormattingEnabled = True
        Me.cmbImportFormats.Location = New System.Drawing.Point(6, 19)
        Me.cmbImportFormats.Name = "cmbImportFormats"
        Me.cmbImportFormats.Size = New System.Drawing.Size(214, 21)
        Me.cmbImportFormats.TabIndex = 37
        Me.cmbImportFormats.Tag = "#SAVE#"
        '
        'txtFileLocation
        '
        Me.txtFileLocation.Location = New System.Drawing.Point(12, 25)
        Me.txtFileLocation.Name = "txtFileLocation"
        Me.txtFileLocation.ReadOnly = True
        Me.txtFileLocation.Size = New System.Drawing.Size(275, 20)
        Me.txtFileLocation.TabIndex = 42
        Me.txtFileLocation.Tag = "#SAVE#"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Tiedosto"
        '
        'btnChooseFile
        '
        Me.btnChooseFile.Location = New System.Drawing.Point(293, 22)
        Me.btnChooseFile.Name = "btnChooseFile"
        Me.btnChooseFile.Size = New System.Drawing.Size(35, 23)
        Me.btnChooseFile.TabIndex = 43
        Me.btnChooseFile.Text = "..."
        Me.btnChooseFile.UseVisualStyleBackColor = True
        '
        'grpImport
        '
        Me.grpImport.Controls.Add(Me.GroupBox1)
        Me.grpImport.Controls.Add(Me.btnCancelImport)
        Me.grpImport.Controls.Add(Me.oImportProgressBar)
        Me.grpImport.Controls.Add(Me.btnImport)
        Me.grpImport.Controls.Add(Me.chkPreviewEnabled)
        Me.grpImport.Controls.Add(Me.lblInsertCount)
        Me.grpImport.Controls.Add(Me.lblUpdateCount)
        Me.grpImport.Location = New System.Drawing.Point(12, 108)
        Me.grpImport.Name = "grpImport"
        Me.grpImport.Size = New System.Drawing.Size(316, 183)
        Me.grpImport.TabIndex = 46
        Me.grpImport.TabStop = False
        Me.grpImport.Text = "Tietojen tuonti"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkAllowInsert)
        Me.GroupBox1.Controls.Add(Me.chkAllowUpdate)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 19)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 67)
        Me.GroupBox1.TabIndex = 54
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Operaatiot"
        '
        'chkAllowInsert
        '
        Me.chkAllowInsert.AutoSize = True
        Me.chkAllowInsert.Checked = True
        Me.chkAllowInsert.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllowInsert.Location = New System.Drawing.Point(6, 19)
        Me.chkAllowInsert.Name = "chkAllowInsert"
        Me.chkAllowInsert.Size = New System.Drawing.Size(137, 17)
        Me.chkAllowInsert.TabIndex = 52
        Me.chkAllowInsert.Tag = "#SAVE#"
        Me.chkAllowInsert.Text = "Lisää puuttuvat tietueet"
        Me.chkAllowInsert.UseVisualStyleBackColor = True
        '
        'chkAllowUpdate
        '
        Me.chkAllowUpdate.AutoSize = True
        Me.chkAllowUpdate.Checked = True
        Me.chkAllowUpdate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllowUpdate.Location = New System.Drawing.Point(6, 42)
        Me.chkAllowUpdate.Name = "chkAllowUpdate"
        Me.chkAllowUpdate.Size = New System.Drawing.Size(172, 17)
        Me.chkAllowUpdate.TabIndex = 53
        Me.chkAllowUpdate.Tag = "#SAVE#"
        Me.chkAllowUpdate.Text = "Päivitä olemassaolevat tietueet"
        Me.chkAllowUpdate.UseVisualStyleBackColor = True
        '
        'btnCancelImport
        '
        Me.btnCancelImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelImport.Location = New System.Drawing.Point(217, 48)
        Me.btnCancelImport.Name = "btnCancelImport"
        Me.btnCancelImport.Size = New System.Drawing.Size(87, 23)
        Me.btnCancelImport.TabIndex = 51
        Me.btnCancelImport.Text = "Peruuta"
        Me.btnCancelImport.UseVisualStyleBackColor = True
        Me.btnCancelImport.Visible = False
        '
        'oImportProgressBar
        '
        Me.oImportProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oImportProgressBar.Location = New System.Drawing.Point(6, 149)
        Me.oImportProgressBar.Name = "oImportProgressBar"
        Me.oImportProgressBar.Size = New System.Drawing.Size(304, 23)
        Me.oImportProgressBar.TabIndex = 50
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImport.Location = New System.Drawing.Point(217, 19)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(87, 23)
        Me.btnImport.TabIndex = 49
        Me.btnImport.Text = "Tuo tiedot"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'chkPreviewEnabled
        '
        Me.chkPreviewEnabled.AutoSize = True
        Me.chkPreviewEnabled.Location = New System.Drawing.Point(9, 92)
        Me.chkPreviewEnabled.Name = "chkPreviewEnabled"
        Me.chkPreviewEnabled.Size = New System.Drawing.Size(142, 17)
        Me.chkPreviewEnabled.TabIndex = 48
        Me.chkPreviewEnabled.Tag = "#SAVE#"
        Me.chkPreviewEnabled.Text = "Esikatsele ennen tuontia"
        Me.chkPreviewEnabled.UseVisualStyleBackColor = True
        '
        'lblInsertCount
        '
        Me.lblInsertCount.AutoSize = True
        Me.lblInsertCount.Location = New System.Drawing.Point(6, 112)
        Me.lblInsertCount.Name = "lblInsertCount"
        Me.lblInsertCount.Size = New System.Drawing.Size(77, 13)
        Me.lblInsertCount.TabIndex = 46
        Me.lblInsertCount.Text = "Uusia tietueita:"
        '
        'lblUpdateCount
        '
        Me.lblUpdateCount.AutoSize = True
        Me.lblUpdateCount.Location = New System.Drawing.Point(6, 133)
        Me.lblUpdateCount.Name = "lblUpdateCount"
        Me.lblUpdateCount.Size = New System.Drawing.Size(106, 13)
        Me.lblUpdateCount.TabIndex = 45
        Me.lblUpdateCount.Text = "Muuttuneita tietueita:"
        '
        'grpImportFormats
        '
        Me.grpImportFormats.Controls.Add(Me.btnEditImportFormat)
        Me.grpImportFormats.Controls.Add(Me.cmbImportFormats)
        Me.grpImportFormats.Location = New System.Drawing.Point(12, 51)
        Me.grpImportFormats.Name = "grpImportFormats"
        Me.grpImportFormats.Size = New System.Drawing.Size(316, 51)
        Me.grpImportFormats.TabIndex = 47
        Me.grpImportFormats.TabStop = False
        Me.grpImportFormats.Text = "Tuontimuodot"
        '
        'btnEditImportFormat
        '
        Me.btnEditImportFormat.Location = New System.Drawing.Point(229, 17)
        Me.btnEditImportFormat.Name = "btnEditImportFormat"
        Me.btnEditImportFormat.Size = New System.Drawing.Size(75, 23)
        Me.btnEditImportFormat.TabIndex = 46
        Me.btnEditImportFormat.Text = "Muokkaa..."
        Me.btnEditImportFormat.UseVisualStyleBackColor = True
        '
        'fBaseImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(342, 319)
        Me.Controls.Add(Me.grpImportFormats)
        Me.Controls.Add(Me.grpImport)
        Me.Controls.Add(Me.txtFileLocation)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnChooseFile)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(362, 454)
        Me.Name = "fBaseImport"
        Me.Text = "Tuo"
        Me.Controls.SetChildIndex(Me.btnChooseFile, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtFileLocation, 0)
        Me.Controls.SetChildIndex(Me.grpImport, 0)
        Me.Controls.SetChildIndex(Me.grpImportFormats, 0)
        Me.grpImport.ResumeLayout(False)
        Me.grpImport.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpImportFormats.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbImportFormats As System.Windows.Forms.ComboBox
    Friend WithEvents txtFileLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnChooseFile As System.Windows.Forms.Button
    Friend WithEvents grpImport As System.Windows.Forms.GroupBox
    Friend WithEvents grpImportFormats As System.Windows.Forms.GroupBox
    Friend WithEvents lblUpdateCount As System.Windows.Forms.Label
    Friend WithEvents lblInsertCount As System.Windows.Forms.Label
    Friend WithEvents chkPreviewEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents btnEditImportFormat As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents oImportProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents btnCancelImport As System.Windows.Forms.Button
    Friend WithEvents chkAllowUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowInsert As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fImportProducts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fImportProducts))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnImport = New System.Windows.Forms.Button
        Me.chkUpdateExisting = New System.Windows.Forms.CheckBox
        Me.chkOverwriteWithEmptyValues = New System.Windows.Forms.CheckBox
        Me.txtFileLocation = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnChooseFile = New System.Windows.Forms.Button
        Me.cmbFileType = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblImportedProductCount = New System.Windows.Forms.Label
        Me.btnPreview = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtDefaultTaxPercentage = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtDefaultTaxPercentage)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.btnImport)
        Me.GroupBox1.Controls.Add(Me.chkUpdateExisting)
        Me.GroupBox1.Controls.Add(Me.chkOverwriteWithEmptyValues)
        Me.GroupBox1.Controls.Add(Me.txtFileLocation)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnChooseFile)
        Me.GroupBox1.Controls.Add(Me.cmbFileType)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(495, 163)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(414, 122)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(75, 23)
        Me.btnImport.TabIndex = 11
        Me.btnImport.Text = "Lue sisään"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'chkUpdateExisting
        '
        Me.chkUpdateExisting.AutoSize = True
        Me.chkUpdateExisting.Checked = True
        Me.chkUpdateExisting.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUpdateExisting.Location = New System.Drawing.Point(9, 122)
        Me.chkUpdateExisting.Name = "chkUpdateExisting"
        Me.chkUpdateExisting.Size = New System.Drawing.Size(134, 17)
        Me.chkUpdateExisting.TabIndex = 8
        Me.chkUpdateExisting.Tag = "#SAVE#"
        Me.chkUpdateExisting.Text = "Päivitä olemassaolevat"
        Me.chkUpdateExisting.UseVisualStyleBackColor = True
        '
        'chkOverwriteWithEmptyValues
        '
        Me.chkOverwriteWithEmptyValues.AutoSize = True
        Me.chkOverwriteWithEmptyValues.Location = New System.Drawing.Point(149, 122)
        Me.chkOverwriteWithEmptyValues.Name = "chkOverwriteWithEmptyValues"
        Me.chkOverwriteWithEmptyValues.Size = New System.Drawing.Size(178, 17)
        Me.chkOverwriteWithEmptyValues.TabIndex = 10
        Me.chkOverwriteWithEmptyValues.Tag = "#SAVE#"
        Me.chkOverwriteWithEmptyValues.Text = "Salli tyhjällä arvolla korvaaminen"
        Me.chkOverwriteWithEmptyValues.UseVisualStyleBackColor = True
        '
        'txtFileLocation
        '
        Me.txtFileLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileLocation.Location = New System.Drawing.Point(102, 40)
        Me.txtFileLocation.Name = "txtFileLocation"
        Me.txtFileLocation.Size = New System.Drawing.Size(346, 20)
        Me.txtFileLocation.TabIndex = 4
        Me.txtFileLocation.Tag = "#SAVE#"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Tiedosto"
        '
        'btnChooseFile
        '
        Me.btnChooseFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChooseFile.Location = New System.Drawing.Point(454, 38)
        Me.btnChooseFile.Name = "btnChooseFile"
        Me.btnChooseFile.Size = New System.Drawing.Size(35, 23)
        Me.btnChooseFile.TabIndex = 5
        Me.btnChooseFile.Text = "..."
        Me.btnChooseFile.UseVisualStyleBackColor = True
        '
        'cmbFileType
        '
        Me.cmbFileType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFileType.FormattingEnabled = True
        Me.cmbFileType.Items.AddRange(New Object() {"Lemonsoft XML"})
        Me.cmbFileType.Location = New System.Drawing.Point(102, 13)
        Me.cmbFileType.Name = "cmbFileType"
        Me.cmbFileType.Size = New System.Drawing.Size(387, 21)
        Me.cmbFileType.TabIndex = 1
        Me.cmbFileType.Tag = "#SAVE#"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tiedostomuoto"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(345, 181)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 24
        Me.btnOK.Text = "Tallenna"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(426, 181)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 26
        Me.btnCancel.Text = "Peruuta"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 191)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Tuotetietoja tuotu:"
        '
        'lblImportedProductCount
        '
        Me.lblImportedProductCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblImportedProductCount.AutoSize = True
        Me.lblImportedProductCount.Location = New System.Drawing.Point(126, 191)
        Me.lblImportedProductCount.Name = "lblImportedProductCount"
        Me.lblImportedProductCount.Size = New System.Drawing.Size(30, 13)
        Me.lblImportedProductCount.TabIndex = 15
        Me.lblImportedProductCount.Text = "0 kpl"
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.Location = New System.Drawing.Point(252, 181)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(87, 23)
        Me.btnPreview.TabIndex = 21
        Me.btnPreview.Text = "Esikatsele..."
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Vero %"
        '
        'txtDefaultTaxPercentage
        '
        Me.txtDefaultTaxPercentage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultTaxPercentage.Location = New System.Drawing.Point(102, 66)
        Me.txtDefaultTaxPercentage.Name = "txtDefaultTaxPercentage"
        Me.txtDefaultTaxPercentage.Size = New System.Drawing.Size(72, 20)
        Me.txtDefaultTaxPercentage.TabIndex = 13
        Me.txtDefaultTaxPercentage.Tag = "#SAVE#"
        Me.txtDefaultTaxPercentage.Text = "24"
        '
        'fImportProducts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(513, 216)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.lblImportedProductCount)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(306, 131)
        Me.Name = "fImportProducts"
        Me.Text = "Tuo tuotetietoja"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.lblImportedProductCount, 0)
        Me.Controls.SetChildIndex(Me.btnPreview, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbFileType As System.Windows.Forms.ComboBox
    Friend WithEvents btnChooseFile As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFileLocation As System.Windows.Forms.TextBox
    Friend WithEvents chkOverwriteWithEmptyValues As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateExisting As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblImportedProductCount As System.Windows.Forms.Label
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents txtDefaultTaxPercentage As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fScannedDocuments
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fScannedDocuments))
        Me.chklstFiles = New System.Windows.Forms.CheckedListBox()
        Me.txtPurchaseInvoiceSaveFolder = New System.Windows.Forms.TextBox()
        Me.btnCreatePurchaseInvoice = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkPreviewInUse = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnBrowseSourceFolder = New System.Windows.Forms.Button()
        Me.txtFolderPath = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnBrowseSaveFolder = New System.Windows.Forms.Button()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'chklstFiles
        '
        Me.chklstFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chklstFiles.FormattingEnabled = True
        Me.chklstFiles.Location = New System.Drawing.Point(6, 97)
        Me.chklstFiles.Name = "chklstFiles"
        Me.chklstFiles.Size = New System.Drawing.Size(352, 574)
        Me.chklstFiles.TabIndex = 5
        '
        'txtPurchaseInvoiceSaveFolder
        '
        Me.txtPurchaseInvoiceSaveFolder.Location = New System.Drawing.Point(6, 33)
        Me.txtPurchaseInvoiceSaveFolder.Name = "txtPurchaseInvoiceSaveFolder"
        Me.txtPurchaseInvoiceSaveFolder.Size = New System.Drawing.Size(307, 20)
        Me.txtPurchaseInvoiceSaveFolder.TabIndex = 2
        Me.txtPurchaseInvoiceSaveFolder.Tag = "#SAVE#"
        '
        'btnCreatePurchaseInvoice
        '
        Me.btnCreatePurchaseInvoice.Location = New System.Drawing.Point(626, 103)
        Me.btnCreatePurchaseInvoice.Name = "btnCreatePurchaseInvoice"
        Me.btnCreatePurchaseInvoice.Size = New System.Drawing.Size(111, 25)
        Me.btnCreatePurchaseInvoice.TabIndex = 3
        Me.btnCreatePurchaseInvoice.Text = "Luo ostolasku"
        Me.btnCreatePurchaseInvoice.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkPreviewInUse)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnBrowseSourceFolder)
        Me.GroupBox1.Controls.Add(Me.txtFolderPath)
        Me.GroupBox1.Controls.Add(Me.chklstFiles)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(364, 686)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Skannatut laskut"
        '
        'chkPreviewInUse
        '
        Me.chkPreviewInUse.AutoSize = True
        Me.chkPreviewInUse.Checked = True
        Me.chkPreviewInUse.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPreviewInUse.Location = New System.Drawing.Point(105, 69)
        Me.chkPreviewInUse.Name = "chkPreviewInUse"
        Me.chkPreviewInUse.Size = New System.Drawing.Size(119, 17)
        Me.chkPreviewInUse.TabIndex = 14
        Me.chkPreviewInUse.Tag = "#SAVE#"
        Me.chkPreviewInUse.Text = "Esikatselu käytössä"
        Me.chkPreviewInUse.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Löydetyt tiedostot"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(143, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Skannattujen laskujen sijainti"
        '
        'btnBrowseSourceFolder
        '
        Me.btnBrowseSourceFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseSourceFolder.Location = New System.Drawing.Point(319, 38)
        Me.btnBrowseSourceFolder.Name = "btnBrowseSourceFolder"
        Me.btnBrowseSourceFolder.Size = New System.Drawing.Size(39, 23)
        Me.btnBrowseSourceFolder.TabIndex = 3
        Me.btnBrowseSourceFolder.Text = "..."
        Me.btnBrowseSourceFolder.UseVisualStyleBackColor = True
        '
        'txtFolderPath
        '
        Me.txtFolderPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolderPath.Location = New System.Drawing.Point(9, 40)
        Me.txtFolderPath.Name = "txtFolderPath"
        Me.txtFolderPath.Size = New System.Drawing.Size(304, 20)
        Me.txtFolderPath.TabIndex = 1
        Me.txtFolderPath.Tag = "#SAVE#"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnBrowseSaveFolder)
        Me.GroupBox2.Controls.Add(Me.txtPurchaseInvoiceSaveFolder)
        Me.GroupBox2.Location = New System.Drawing.Point(373, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(364, 80)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ostolaskujen tallennuskansio"
        '
        'btnBrowseSaveFolder
        '
        Me.btnBrowseSaveFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseSaveFolder.Location = New System.Drawing.Point(319, 30)
        Me.btnBrowseSaveFolder.Name = "btnBrowseSaveFolder"
        Me.btnBrowseSaveFolder.Size = New System.Drawing.Size(39, 23)
        Me.btnBrowseSaveFolder.TabIndex = 4
        Me.btnBrowseSaveFolder.Text = "..."
        Me.btnBrowseSaveFolder.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(6, 19)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(147, 17)
        Me.RadioButton1.TabIndex = 5
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "WebBrowser-komponentti"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton2)
        Me.GroupBox3.Controls.Add(Me.RadioButton1)
        Me.GroupBox3.Location = New System.Drawing.Point(379, 161)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Esikatselutapa"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(6, 42)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(86, 17)
        Me.RadioButton2.TabIndex = 6
        Me.RadioButton2.Text = "Process-start"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'fScannedDocuments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(750, 687)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCreatePurchaseInvoice)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fScannedDocuments"
        Me.Text = "Skannatut tiedostot"
        Me.Controls.SetChildIndex(Me.btnCreatePurchaseInvoice, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chklstFiles As System.Windows.Forms.CheckedListBox
    Friend WithEvents txtPurchaseInvoiceSaveFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnCreatePurchaseInvoice As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnBrowseSourceFolder As System.Windows.Forms.Button
    Friend WithEvents txtFolderPath As System.Windows.Forms.TextBox
    Friend WithEvents chkPreviewInUse As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBrowseSaveFolder As System.Windows.Forms.Button
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton

End Class

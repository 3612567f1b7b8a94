<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fPrintingSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fPrintingSettings))
        Me.btnSaveAndClose = New System.Windows.Forms.Button()
        Me.txtPageFooter11 = New System.Windows.Forms.TextBox()
        Me.txtPageFooter12 = New System.Windows.Forms.TextBox()
        Me.txtPageFooter13 = New System.Windows.Forms.TextBox()
        Me.txtPageFooter14 = New System.Windows.Forms.TextBox()
        Me.txtPageFooter24 = New System.Windows.Forms.TextBox()
        Me.txtPageFooter23 = New System.Windows.Forms.TextBox()
        Me.txtPageFooter22 = New System.Windows.Forms.TextBox()
        Me.txtPageFooter21 = New System.Windows.Forms.TextBox()
        Me.txtPageFooter34 = New System.Windows.Forms.TextBox()
        Me.txtPageFooter33 = New System.Windows.Forms.TextBox()
        Me.txtPageFooter32 = New System.Windows.Forms.TextBox()
        Me.txtPageFooter31 = New System.Windows.Forms.TextBox()
        Me.txtPageFooter44 = New System.Windows.Forms.TextBox()
        Me.txtPageFooter43 = New System.Windows.Forms.TextBox()
        Me.txtPageFooter42 = New System.Windows.Forms.TextBox()
        Me.txtPageFooter41 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtPageFooterAdvertisement = New System.Windows.Forms.TextBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtLogo = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnRemoveLogo = New System.Windows.Forms.Button()
        Me.btnLogo = New System.Windows.Forms.Button()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.Location = New System.Drawing.Point(551, 303)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveAndClose.TabIndex = 600
        Me.btnSaveAndClose.Text = "Tallenna"
        Me.btnSaveAndClose.UseVisualStyleBackColor = True
        '
        'txtPageFooter11
        '
        Me.txtPageFooter11.Location = New System.Drawing.Point(6, 39)
        Me.txtPageFooter11.Name = "txtPageFooter11"
        Me.txtPageFooter11.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter11.TabIndex = 0
        Me.txtPageFooter11.Tag = "[PageFooter.PageFooter11]"
        '
        'txtPageFooter12
        '
        Me.txtPageFooter12.Location = New System.Drawing.Point(6, 60)
        Me.txtPageFooter12.Name = "txtPageFooter12"
        Me.txtPageFooter12.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter12.TabIndex = 8
        Me.txtPageFooter12.Tag = "[PageFooter.PageFooter12]"
        '
        'txtPageFooter13
        '
        Me.txtPageFooter13.Location = New System.Drawing.Point(6, 82)
        Me.txtPageFooter13.Name = "txtPageFooter13"
        Me.txtPageFooter13.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter13.TabIndex = 9
        Me.txtPageFooter13.Tag = "[PageFooter.PageFooter13]"
        '
        'txtPageFooter14
        '
        Me.txtPageFooter14.Location = New System.Drawing.Point(6, 104)
        Me.txtPageFooter14.Name = "txtPageFooter14"
        Me.txtPageFooter14.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter14.TabIndex = 10
        Me.txtPageFooter14.Tag = "[PageFooter.PageFooter14]"
        '
        'txtPageFooter24
        '
        Me.txtPageFooter24.Location = New System.Drawing.Point(179, 104)
        Me.txtPageFooter24.Name = "txtPageFooter24"
        Me.txtPageFooter24.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter24.TabIndex = 14
        Me.txtPageFooter24.Tag = "[PageFooter.PageFooter24]"
        '
        'txtPageFooter23
        '
        Me.txtPageFooter23.Location = New System.Drawing.Point(179, 82)
        Me.txtPageFooter23.Name = "txtPageFooter23"
        Me.txtPageFooter23.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter23.TabIndex = 13
        Me.txtPageFooter23.Tag = "[PageFooter.PageFooter23]"
        '
        'txtPageFooter22
        '
        Me.txtPageFooter22.Location = New System.Drawing.Point(179, 60)
        Me.txtPageFooter22.Name = "txtPageFooter22"
        Me.txtPageFooter22.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter22.TabIndex = 12
        Me.txtPageFooter22.Tag = "[PageFooter.PageFooter22]"
        '
        'txtPageFooter21
        '
        Me.txtPageFooter21.Location = New System.Drawing.Point(179, 39)
        Me.txtPageFooter21.Name = "txtPageFooter21"
        Me.txtPageFooter21.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter21.TabIndex = 11
        Me.txtPageFooter21.Tag = "[PageFooter.PageFooter21]"
        '
        'txtPageFooter34
        '
        Me.txtPageFooter34.Location = New System.Drawing.Point(352, 104)
        Me.txtPageFooter34.Name = "txtPageFooter34"
        Me.txtPageFooter34.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter34.TabIndex = 18
        Me.txtPageFooter34.Tag = "[PageFooter.PageFooter34]"
        '
        'txtPageFooter33
        '
        Me.txtPageFooter33.Location = New System.Drawing.Point(352, 82)
        Me.txtPageFooter33.Name = "txtPageFooter33"
        Me.txtPageFooter33.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter33.TabIndex = 17
        Me.txtPageFooter33.Tag = "[PageFooter.PageFooter33]"
        '
        'txtPageFooter32
        '
        Me.txtPageFooter32.Location = New System.Drawing.Point(352, 60)
        Me.txtPageFooter32.Name = "txtPageFooter32"
        Me.txtPageFooter32.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter32.TabIndex = 16
        Me.txtPageFooter32.Tag = "[PageFooter.PageFooter32]"
        '
        'txtPageFooter31
        '
        Me.txtPageFooter31.Location = New System.Drawing.Point(352, 39)
        Me.txtPageFooter31.Name = "txtPageFooter31"
        Me.txtPageFooter31.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter31.TabIndex = 15
        Me.txtPageFooter31.Tag = "[PageFooter.PageFooter31]"
        '
        'txtPageFooter44
        '
        Me.txtPageFooter44.Location = New System.Drawing.Point(526, 104)
        Me.txtPageFooter44.Name = "txtPageFooter44"
        Me.txtPageFooter44.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter44.TabIndex = 22
        Me.txtPageFooter44.Tag = "[PageFooter.PageFooter44]"
        '
        'txtPageFooter43
        '
        Me.txtPageFooter43.Location = New System.Drawing.Point(526, 82)
        Me.txtPageFooter43.Name = "txtPageFooter43"
        Me.txtPageFooter43.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter43.TabIndex = 21
        Me.txtPageFooter43.Tag = "[PageFooter.PageFooter43]"
        '
        'txtPageFooter42
        '
        Me.txtPageFooter42.Location = New System.Drawing.Point(526, 60)
        Me.txtPageFooter42.Name = "txtPageFooter42"
        Me.txtPageFooter42.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter42.TabIndex = 20
        Me.txtPageFooter42.Tag = "[PageFooter.PageFooter42]"
        '
        'txtPageFooter41
        '
        Me.txtPageFooter41.Location = New System.Drawing.Point(526, 39)
        Me.txtPageFooter41.Name = "txtPageFooter41"
        Me.txtPageFooter41.Size = New System.Drawing.Size(170, 20)
        Me.txtPageFooter41.TabIndex = 19
        Me.txtPageFooter41.Tag = "[PageFooter.PageFooter41]"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtPageFooterAdvertisement)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter11)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter12)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter44)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter13)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter43)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter14)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter42)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter21)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter41)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter22)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter34)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter23)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter33)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter24)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter32)
        Me.GroupBox1.Controls.Add(Me.txtPageFooter31)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 167)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(702, 130)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Alatunniste"
        '
        'txtPageFooterAdvertisement
        '
        Me.txtPageFooterAdvertisement.Location = New System.Drawing.Point(7, 15)
        Me.txtPageFooterAdvertisement.Name = "txtPageFooterAdvertisement"
        Me.txtPageFooterAdvertisement.Size = New System.Drawing.Size(689, 20)
        Me.txtPageFooterAdvertisement.TabIndex = 23
        Me.txtPageFooterAdvertisement.Tag = "[PageFooter.PageFooterAdvertisement]"
        Me.txtPageFooterAdvertisement.Text = "Tarvitsetko yksinkertaisen selkeää laskutusohjelmaa? Käy tutustumassa www.invoicingsoftware.example"
        Me.ToolTip1.SetToolTip(Me.txtPageFooterAdvertisement, "Tämä teksti on muokattavissa vain maksullisessa versiossa.")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(632, 303)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 601
        Me.btnClose.Text = "Sulje"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'txtLogo
        '
        Me.txtLogo.Location = New System.Drawing.Point(6, 123)
        Me.txtLogo.Name = "txtLogo"
        Me.txtLogo.ReadOnly = True
        Me.txtLogo.Size = New System.Drawing.Size(230, 20)
        Me.txtLogo.TabIndex = 603
        Me.txtLogo.Tag = "[PageFooter.LogoFilename][readonly]"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnRemoveLogo)
        Me.GroupBox2.Controls.Add(Me.btnLogo)
        Me.GroupBox2.Controls.Add(Me.picLogo)
        Me.GroupBox2.Controls.Add(Me.txtLogo)
        Me.GroupBox2.Location = New System.Drawing.Point(17, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(364, 149)
        Me.GroupBox2.TabIndex = 604
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Yläreunaan tulostuva logo (700x180 pikseliä)"
        '
        'btnRemoveLogo
        '
        Me.btnRemoveLogo.Location = New System.Drawing.Point(242, 121)
        Me.btnRemoveLogo.Name = "btnRemoveLogo"
        Me.btnRemoveLogo.Size = New System.Drawing.Size(74, 23)
        Me.btnRemoveLogo.TabIndex = 604
        Me.btnRemoveLogo.Text = "Tyhjennä"
        Me.btnRemoveLogo.UseVisualStyleBackColor = True
        '
        'btnLogo
        '
        Me.btnLogo.Location = New System.Drawing.Point(322, 121)
        Me.btnLogo.Name = "btnLogo"
        Me.btnLogo.Size = New System.Drawing.Size(34, 23)
        Me.btnLogo.TabIndex = 604
        Me.btnLogo.Text = "..."
        Me.btnLogo.UseVisualStyleBackColor = True
        '
        'picLogo
        '
        Me.picLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picLogo.Location = New System.Drawing.Point(6, 19)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(350, 100)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLogo.TabIndex = 602
        Me.picLogo.TabStop = False
        '
        'fPrintingSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(711, 330)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSaveAndClose)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(717, 176)
        Me.Name = "fPrintingSettings"
        Me.Text = "Tulostusasetukset"
        Me.Controls.SetChildIndex(Me.btnSaveAndClose, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSaveAndClose As System.Windows.Forms.Button
    Friend WithEvents txtPageFooter11 As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFooter12 As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFooter13 As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFooter14 As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFooter24 As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFooter23 As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFooter22 As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFooter21 As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFooter34 As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFooter33 As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFooter32 As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFooter31 As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFooter44 As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFooter43 As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFooter42 As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFooter41 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents txtPageFooterAdvertisement As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtLogo As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnLogo As System.Windows.Forms.Button
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents btnRemoveLogo As System.Windows.Forms.Button
End Class

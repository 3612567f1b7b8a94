Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fBaseMainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fBaseMainForm))
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.btnLast = New System.Windows.Forms.ToolStripButton()
        Me.btnNext = New System.Windows.Forms.ToolStripButton()
        Me.lblRecords = New System.Windows.Forms.ToolStripLabel()
        Me.btnPrevious = New System.Windows.Forms.ToolStripButton()
        Me.btnFirst = New System.Windows.Forms.ToolStripButton()
        Me.btnEdit = New System.Windows.Forms.ToolStripButton()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnList = New System.Windows.Forms.ToolStripButton()
        Me.btnSearch = New System.Windows.Forms.ToolStripButton()
        Me.btnNew = New System.Windows.Forms.ToolStripButton()
        Me.btnNewCopy = New System.Windows.Forms.ToolStripButton()
        Me.btnDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnUndo = New System.Windows.Forms.ToolStripButton()
        Me.txtDummyFocus2 = New System.Windows.Forms.TextBox()
        Me.pnlBanner = New System.Windows.Forms.TableLayoutPanel()
        Me.picBanner = New System.Windows.Forms.PictureBox()
        Me.ToolStrip2.SuspendLayout()
        Me.pnlBanner.SuspendLayout()
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnLast, Me.btnNext, Me.lblRecords, Me.btnPrevious, Me.btnFirst, Me.btnEdit, Me.btnSave, Me.ToolStripSeparator2, Me.btnList, Me.btnSearch, Me.btnNew, Me.btnNewCopy, Me.btnDelete, Me.ToolStripSeparator1, Me.btnUndo})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 426)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(833, 31)
        Me.ToolStrip2.TabIndex = 3
        '
        'btnLast
        '
        Me.btnLast.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnLast.Image = CType(resources.GetObject("btnLast.Image"), System.Drawing.Image)
        Me.btnLast.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(28, 28)
        Me.btnLast.Text = "Näytä viimeinen"
        Me.btnLast.ToolTipText = "Näytä viimeinen -painike (Ctrl-Nuoli ylös). Siirtyy viimeiseen tietueeseen."
        '
        'btnNext
        '
        Me.btnNext.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        Me.btnNext.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(28, 28)
        Me.btnNext.Text = "Näytä seuraava"
        Me.btnNext.ToolTipText = "Näytä seuraava - painike (Ctrl-Nuoli oikealle). Siirtyy seuraavaan tietueeseen."
        '
        'lblRecords
        '
        Me.lblRecords.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lblRecords.AutoSize = False
        Me.lblRecords.Name = "lblRecords"
        Me.lblRecords.Size = New System.Drawing.Size(75, 28)
        Me.lblRecords.Text = "0/0"
        Me.lblRecords.ToolTipText = "Näyttää haettuen tietueiden lukumäärän."
        '
        'btnPrevious
        '
        Me.btnPrevious.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPrevious.Image = CType(resources.GetObject("btnPrevious.Image"), System.Drawing.Image)
        Me.btnPrevious.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(28, 28)
        Me.btnPrevious.Text = "Näytä edellinen"
        Me.btnPrevious.ToolTipText = "Näytä edellinen -painike (Ctrl-Nuoli vasemmalle). Siirtyy edelliseen tietueeseen."
        '
        'btnFirst
        '
        Me.btnFirst.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnFirst.Image = CType(resources.GetObject("btnFirst.Image"), System.Drawing.Image)
        Me.btnFirst.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(28, 28)
        Me.btnFirst.Text = "Näytä ensimmäinen"
        Me.btnFirst.ToolTipText = "Näytä ensimmäinen -painike (Ctrl-Nuoli alas). Siirtyy ensimmäiseen tietueeseen."
        '
        'btnEdit
        '
        Me.btnEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEdit.Image = CType(resources.GetObject("btnEdit.Image"), System.Drawing.Image)
        Me.btnEdit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(23, 28)
        Me.btnEdit.Text = "Muokkaa"
        Me.btnEdit.ToolTipText = "Muokkaa-painike (Ctrl-Enter). Vaihtaa näytön muokkaustilaan, jolloin voit muokata" & _
    " kentissä olevia tietoja."
        '
        'btnSave
        '
        Me.btnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(23, 28)
        Me.btnSave.Text = "Tallenna"
        Me.btnSave.ToolTipText = "Tallenna-painike (Ctrl-Enter). Tallentaa näytössä olevat tiedot tietokantaan."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'btnList
        '
        Me.btnList.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnList.Image = CType(resources.GetObject("btnList.Image"), System.Drawing.Image)
        Me.btnList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnList.Name = "btnList"
        Me.btnList.Size = New System.Drawing.Size(23, 28)
        Me.btnList.Text = "Näytä lista"
        Me.btnList.ToolTipText = "Näytä lista -painike. Näyttää haetut tietueet listamuodossa."
        '
        'btnSearch
        '
        Me.btnSearch.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSearch.Image = CType(resources.GetObject("btnSearch.Image"), System.Drawing.Image)
        Me.btnSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(23, 28)
        Me.btnSearch.Text = "Etsi"
        Me.btnSearch.ToolTipText = "Etsi-painike (Ctrl-f). Voit hakea tietoja hakukenttien avulla."
        '
        'btnNew
        '
        Me.btnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNew.Image = CType(resources.GetObject("btnNew.Image"), System.Drawing.Image)
        Me.btnNew.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(23, 28)
        Me.btnNew.Text = "Lisää uusi"
        Me.btnNew.ToolTipText = "Lisää uusi -painike (Ctrl-Välilyönti, Ctrl-Plus). Lisää uuden tietueen tietokantaa" & _
    "n ja vaihtaa näytön muokkaustilaan."
        '
        'btnNewCopy
        '
        Me.btnNewCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNewCopy.Image = CType(resources.GetObject("btnNewCopy.Image"), System.Drawing.Image)
        Me.btnNewCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewCopy.Name = "btnNewCopy"
        Me.btnNewCopy.Size = New System.Drawing.Size(23, 28)
        Me.btnNewCopy.Text = "Lisää uusi kopioiden"
        Me.btnNewCopy.ToolTipText = "Lisää uusi kopioiden - painike. Kopioi näytössä olevan tietueen uudeksi tietueeksi" & _
    " ja vaihtaa näytön muokkaustilaan."
        '
        'btnDelete
        '
        Me.btnDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(23, 28)
        Me.btnDelete.Text = "Poista"
        Me.btnDelete.ToolTipText = "Poista-painike (Ctrl-Miinus). Poistaa näytössä olevan tietueen."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'btnUndo
        '
        Me.btnUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnUndo.Image = CType(resources.GetObject("btnUndo.Image"), System.Drawing.Image)
        Me.btnUndo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnUndo.Name = "btnUndo"
        Me.btnUndo.Size = New System.Drawing.Size(23, 28)
        Me.btnUndo.Text = "Kumoa"
        Me.btnUndo.ToolTipText = "Kumoa muutokset - painike (Ctrl-z). Kumoaa näytön kenttiin tehdyt muutokset."
        '
        'txtDummyFocus2
        '
        Me.txtDummyFocus2.Location = New System.Drawing.Point(633, 153)
        Me.txtDummyFocus2.Name = "txtDummyFocus2"
        Me.txtDummyFocus2.Size = New System.Drawing.Size(0, 20)
        Me.txtDummyFocus2.TabIndex = 4
        Me.txtDummyFocus2.TabStop = False
        '
        'pnlBanner
        '
        Me.pnlBanner.BackColor = System.Drawing.Color.White
        Me.pnlBanner.ColumnCount = 3
        Me.pnlBanner.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlBanner.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 800.0!))
        Me.pnlBanner.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlBanner.Controls.Add(Me.picBanner, 1, 0)
        Me.pnlBanner.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBanner.Location = New System.Drawing.Point(0, 321)
        Me.pnlBanner.Name = "pnlBanner"
        Me.pnlBanner.RowCount = 1
        Me.pnlBanner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.pnlBanner.Size = New System.Drawing.Size(833, 105)
        Me.pnlBanner.TabIndex = 5
        '
        'picBanner
        '
        Me.picBanner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picBanner.Image = CType(resources.GetObject("picBanner.Image"), System.Drawing.Image)
        Me.picBanner.Location = New System.Drawing.Point(19, 3)
        Me.picBanner.MaximumSize = New System.Drawing.Size(800, 100)
        Me.picBanner.MinimumSize = New System.Drawing.Size(800, 100)
        Me.picBanner.Name = "picBanner"
        Me.picBanner.Size = New System.Drawing.Size(800, 100)
        Me.picBanner.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picBanner.TabIndex = 68
        Me.picBanner.TabStop = False
        Me.picBanner.Visible = False
        '
        'fBaseMainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(833, 457)
        Me.Controls.Add(Me.pnlBanner)
        Me.Controls.Add(Me.txtDummyFocus2)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "fBaseMainForm"
        Me.Controls.SetChildIndex(Me.ToolStrip2, 0)
        Me.Controls.SetChildIndex(Me.txtDummyFocus2, 0)
        Me.Controls.SetChildIndex(Me.pnlBanner, 0)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.pnlBanner.ResumeLayout(False)
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblRecords As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtDummyFocus2 As System.Windows.Forms.TextBox
    Public WithEvents btnList As System.Windows.Forms.ToolStripButton
    Public WithEvents btnSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlBanner As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Public WithEvents btnNewCopy As System.Windows.Forms.ToolStripButton

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fReport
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
        Me.lblReportName = New System.Windows.Forms.Label()
        Me.txtReportName = New System.Windows.Forms.TextBox()
        Me.lblReportDescriptionShort = New System.Windows.Forms.Label()
        Me.txtReportDescriptionShort = New System.Windows.Forms.TextBox()
        Me.lblReportDestinations = New System.Windows.Forms.Label()
        Me.cmbReportDestinations = New System.Windows.Forms.ComboBox()
        Me.lblReportTitle = New System.Windows.Forms.Label()
        Me.txtReportTitle = New System.Windows.Forms.TextBox()
        Me.lblReportSubject = New System.Windows.Forms.Label()
        Me.txtReportSubject = New System.Windows.Forms.TextBox()
        Me.lblReportAuthor = New System.Windows.Forms.Label()
        Me.txtReportAuthor = New System.Windows.Forms.TextBox()
        Me.lblReportKeyWords = New System.Windows.Forms.Label()
        Me.txtReportKeyWords = New System.Windows.Forms.TextBox()
        Me.lblReportComments = New System.Windows.Forms.Label()
        Me.txtReportComments = New System.Windows.Forms.TextBox()
        Me.lblReportInfo = New System.Windows.Forms.Label()
        Me.txtReportInfo = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblReportName
        '
        Me.lblReportName.AutoSize = True
        Me.lblReportName.Location = New System.Drawing.Point(12, 15)
        Me.lblReportName.Text = "Tiedosto"
        Me.lblReportName.Name = "lblReportName"
        '
        'txtReportName
        '
        Me.txtReportName.Location = New System.Drawing.Point(110, 12)
        Me.txtReportName.Size = New System.Drawing.Size(300, 20)
        Me.txtReportName.TabIndex = 0
        Me.txtReportName.Name = "txtReportName"
        '
        'lblReportDescriptionShort
        '
        Me.lblReportDescriptionShort.AutoSize = True
        Me.lblReportDescriptionShort.Location = New System.Drawing.Point(12, 41)
        Me.lblReportDescriptionShort.Text = "Kuvaus"
        Me.lblReportDescriptionShort.Name = "lblReportDescriptionShort"
        '
        'txtReportDescriptionShort
        '
        Me.txtReportDescriptionShort.Location = New System.Drawing.Point(110, 38)
        Me.txtReportDescriptionShort.Size = New System.Drawing.Size(300, 20)
        Me.txtReportDescriptionShort.TabIndex = 1
        Me.txtReportDescriptionShort.Name = "txtReportDescriptionShort"
        '
        'lblReportDestinations
        '
        Me.lblReportDestinations.AutoSize = True
        Me.lblReportDestinations.Location = New System.Drawing.Point(12, 67)
        Me.lblReportDestinations.Text = "Käyttökohde"
        Me.lblReportDestinations.Name = "lblReportDestinations"
        '
        'cmbReportDestinations
        '
        Me.cmbReportDestinations.FormattingEnabled = True
        Me.cmbReportDestinations.Location = New System.Drawing.Point(110, 64)
        Me.cmbReportDestinations.Size = New System.Drawing.Size(300, 21)
        Me.cmbReportDestinations.TabIndex = 2
        Me.cmbReportDestinations.Name = "cmbReportDestinations"
        '
        'lblReportTitle
        '
        Me.lblReportTitle.AutoSize = True
        Me.lblReportTitle.Location = New System.Drawing.Point(12, 93)
        Me.lblReportTitle.Text = "Otsikko"
        Me.lblReportTitle.Name = "lblReportTitle"
        '
        'txtReportTitle
        '
        Me.txtReportTitle.Location = New System.Drawing.Point(110, 90)
        Me.txtReportTitle.Size = New System.Drawing.Size(300, 20)
        Me.txtReportTitle.TabIndex = 3
        Me.txtReportTitle.Name = "txtReportTitle"
        '
        'lblReportSubject
        '
        Me.lblReportSubject.AutoSize = True
        Me.lblReportSubject.Location = New System.Drawing.Point(12, 119)
        Me.lblReportSubject.Text = "Aihe"
        Me.lblReportSubject.Name = "lblReportSubject"
        '
        'txtReportSubject
        '
        Me.txtReportSubject.Location = New System.Drawing.Point(110, 116)
        Me.txtReportSubject.Size = New System.Drawing.Size(300, 20)
        Me.txtReportSubject.TabIndex = 4
        Me.txtReportSubject.Name = "txtReportSubject"
        '
        'lblReportAuthor
        '
        Me.lblReportAuthor.AutoSize = True
        Me.lblReportAuthor.Location = New System.Drawing.Point(12, 145)
        Me.lblReportAuthor.Text = "Tekijä"
        Me.lblReportAuthor.Name = "lblReportAuthor"
        '
        'txtReportAuthor
        '
        Me.txtReportAuthor.Location = New System.Drawing.Point(110, 142)
        Me.txtReportAuthor.Size = New System.Drawing.Size(300, 20)
        Me.txtReportAuthor.TabIndex = 5
        Me.txtReportAuthor.Name = "txtReportAuthor"
        '
        'lblReportKeyWords
        '
        Me.lblReportKeyWords.AutoSize = True
        Me.lblReportKeyWords.Location = New System.Drawing.Point(12, 171)
        Me.lblReportKeyWords.Text = "Avainsanat"
        Me.lblReportKeyWords.Name = "lblReportKeyWords"
        '
        'txtReportKeyWords
        '
        Me.txtReportKeyWords.Location = New System.Drawing.Point(110, 168)
        Me.txtReportKeyWords.Size = New System.Drawing.Size(300, 20)
        Me.txtReportKeyWords.TabIndex = 6
        Me.txtReportKeyWords.Name = "txtReportKeyWords"
        '
        'lblReportComments
        '
        Me.lblReportComments.AutoSize = True
        Me.lblReportComments.Location = New System.Drawing.Point(12, 197)
        Me.lblReportComments.Text = "Kommentit"
        Me.lblReportComments.Name = "lblReportComments"
        '
        'txtReportComments
        '
        Me.txtReportComments.Location = New System.Drawing.Point(110, 194)
        Me.txtReportComments.Size = New System.Drawing.Size(300, 60)
        Me.txtReportComments.Multiline = True
        Me.txtReportComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReportComments.TabIndex = 7
        Me.txtReportComments.Name = "txtReportComments"
        '
        'lblReportInfo
        '
        Me.lblReportInfo.AutoSize = True
        Me.lblReportInfo.Location = New System.Drawing.Point(12, 263)
        Me.lblReportInfo.Text = "Lisätiedot"
        Me.lblReportInfo.Name = "lblReportInfo"
        '
        'txtReportInfo
        '
        Me.txtReportInfo.Location = New System.Drawing.Point(110, 260)
        Me.txtReportInfo.Size = New System.Drawing.Size(300, 60)
        Me.txtReportInfo.Multiline = True
        Me.txtReportInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReportInfo.TabIndex = 8
        Me.txtReportInfo.Name = "txtReportInfo"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(254, 332)
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        Me.btnOK.TabIndex = 9
        Me.btnOK.Name = "btnOK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(335, 332)
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.Text = "Peruuta"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Name = "btnCancel"
        '
        'fReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 366)
        Me.Controls.Add(Me.lblReportName)
        Me.Controls.Add(Me.txtReportName)
        Me.Controls.Add(Me.lblReportDescriptionShort)
        Me.Controls.Add(Me.txtReportDescriptionShort)
        Me.Controls.Add(Me.lblReportDestinations)
        Me.Controls.Add(Me.cmbReportDestinations)
        Me.Controls.Add(Me.lblReportTitle)
        Me.Controls.Add(Me.txtReportTitle)
        Me.Controls.Add(Me.lblReportSubject)
        Me.Controls.Add(Me.txtReportSubject)
        Me.Controls.Add(Me.lblReportAuthor)
        Me.Controls.Add(Me.txtReportAuthor)
        Me.Controls.Add(Me.lblReportKeyWords)
        Me.Controls.Add(Me.txtReportKeyWords)
        Me.Controls.Add(Me.lblReportComments)
        Me.Controls.Add(Me.txtReportComments)
        Me.Controls.Add(Me.lblReportInfo)
        Me.Controls.Add(Me.txtReportInfo)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.Name = "fReport"
        Me.Text = "Raportti"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblReportName As System.Windows.Forms.Label
    Friend WithEvents txtReportName As System.Windows.Forms.TextBox
    Friend WithEvents lblReportDescriptionShort As System.Windows.Forms.Label
    Friend WithEvents txtReportDescriptionShort As System.Windows.Forms.TextBox
    Friend WithEvents lblReportDestinations As System.Windows.Forms.Label
    Friend WithEvents cmbReportDestinations As System.Windows.Forms.ComboBox
    Friend WithEvents lblReportTitle As System.Windows.Forms.Label
    Friend WithEvents txtReportTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblReportSubject As System.Windows.Forms.Label
    Friend WithEvents txtReportSubject As System.Windows.Forms.TextBox
    Friend WithEvents lblReportAuthor As System.Windows.Forms.Label
    Friend WithEvents txtReportAuthor As System.Windows.Forms.TextBox
    Friend WithEvents lblReportKeyWords As System.Windows.Forms.Label
    Friend WithEvents txtReportKeyWords As System.Windows.Forms.TextBox
    Friend WithEvents lblReportComments As System.Windows.Forms.Label
    Friend WithEvents txtReportComments As System.Windows.Forms.TextBox
    Friend WithEvents lblReportInfo As System.Windows.Forms.Label
    Friend WithEvents txtReportInfo As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class

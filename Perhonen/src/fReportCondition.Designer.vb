<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fReportCondition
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
        Me.lblLabelText = New System.Windows.Forms.Label()
        Me.txtLabelText = New System.Windows.Forms.TextBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.lblTable = New System.Windows.Forms.Label()
        Me.txtTable = New System.Windows.Forms.TextBox()
        Me.lblField = New System.Windows.Forms.Label()
        Me.txtField = New System.Windows.Forms.TextBox()
        Me.lblFieldType = New System.Windows.Forms.Label()
        Me.cmbFieldType = New System.Windows.Forms.ComboBox()
        Me.lblView = New System.Windows.Forms.Label()
        Me.txtView = New System.Windows.Forms.TextBox()
        Me.lblControlType = New System.Windows.Forms.Label()
        Me.cmbControlType = New System.Windows.Forms.ComboBox()
        Me.lblDefaultValue = New System.Windows.Forms.Label()
        Me.txtDefaultValue = New System.Windows.Forms.TextBox()
        Me.lblOrderNumber = New System.Windows.Forms.Label()
        Me.txtOrderNumber = New System.Windows.Forms.TextBox()
        Me.chkIsVisible = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblLabelText
        '
        Me.lblLabelText.AutoSize = True
        Me.lblLabelText.Location = New System.Drawing.Point(12, 15)
        Me.lblLabelText.Text = "Otsikko"
        Me.lblLabelText.Name = "lblLabelText"
        '
        'txtLabelText
        '
        Me.txtLabelText.Location = New System.Drawing.Point(110, 12)
        Me.txtLabelText.Size = New System.Drawing.Size(300, 20)
        Me.txtLabelText.TabIndex = 0
        Me.txtLabelText.Name = "txtLabelText"
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Location = New System.Drawing.Point(12, 41)
        Me.lblDescription.Text = "Selite"
        Me.lblDescription.Name = "lblDescription"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(110, 38)
        Me.txtDescription.Size = New System.Drawing.Size(300, 20)
        Me.txtDescription.TabIndex = 1
        Me.txtDescription.Name = "txtDescription"
        '
        'lblTable
        '
        Me.lblTable.AutoSize = True
        Me.lblTable.Location = New System.Drawing.Point(12, 67)
        Me.lblTable.Text = "Taulu"
        Me.lblTable.Name = "lblTable"
        '
        'txtTable
        '
        Me.txtTable.Location = New System.Drawing.Point(110, 64)
        Me.txtTable.Size = New System.Drawing.Size(300, 20)
        Me.txtTable.TabIndex = 2
        Me.txtTable.Name = "txtTable"
        '
        'lblField
        '
        Me.lblField.AutoSize = True
        Me.lblField.Location = New System.Drawing.Point(12, 93)
        Me.lblField.Text = "Kenttä"
        Me.lblField.Name = "lblField"
        '
        'txtField
        '
        Me.txtField.Location = New System.Drawing.Point(110, 90)
        Me.txtField.Size = New System.Drawing.Size(300, 20)
        Me.txtField.TabIndex = 3
        Me.txtField.Name = "txtField"
        '
        'lblFieldType
        '
        Me.lblFieldType.AutoSize = True
        Me.lblFieldType.Location = New System.Drawing.Point(12, 119)
        Me.lblFieldType.Text = "Tyyppi"
        Me.lblFieldType.Name = "lblFieldType"
        '
        'cmbFieldType
        '
        Me.cmbFieldType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldType.FormattingEnabled = True
        Me.cmbFieldType.Location = New System.Drawing.Point(110, 116)
        Me.cmbFieldType.Size = New System.Drawing.Size(300, 21)
        Me.cmbFieldType.TabIndex = 4
        Me.cmbFieldType.Name = "cmbFieldType"
        '
        'lblView
        '
        Me.lblView.AutoSize = True
        Me.lblView.Location = New System.Drawing.Point(12, 145)
        Me.lblView.Text = "Näkymä"
        Me.lblView.Name = "lblView"
        '
        'txtView
        '
        Me.txtView.Location = New System.Drawing.Point(110, 142)
        Me.txtView.Size = New System.Drawing.Size(300, 20)
        Me.txtView.TabIndex = 5
        Me.txtView.Name = "txtView"
        '
        'lblControlType
        '
        Me.lblControlType.AutoSize = True
        Me.lblControlType.Location = New System.Drawing.Point(12, 171)
        Me.lblControlType.Text = "Kontrolli"
        Me.lblControlType.Name = "lblControlType"
        '
        'cmbControlType
        '
        Me.cmbControlType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbControlType.FormattingEnabled = True
        Me.cmbControlType.Location = New System.Drawing.Point(110, 168)
        Me.cmbControlType.Size = New System.Drawing.Size(300, 21)
        Me.cmbControlType.TabIndex = 6
        Me.cmbControlType.Name = "cmbControlType"
        '
        'lblDefaultValue
        '
        Me.lblDefaultValue.AutoSize = True
        Me.lblDefaultValue.Location = New System.Drawing.Point(12, 197)
        Me.lblDefaultValue.Text = "Oletusarvo"
        Me.lblDefaultValue.Name = "lblDefaultValue"
        '
        'txtDefaultValue
        '
        Me.txtDefaultValue.Location = New System.Drawing.Point(110, 194)
        Me.txtDefaultValue.Size = New System.Drawing.Size(300, 20)
        Me.txtDefaultValue.TabIndex = 7
        Me.txtDefaultValue.Name = "txtDefaultValue"
        '
        'lblOrderNumber
        '
        Me.lblOrderNumber.AutoSize = True
        Me.lblOrderNumber.Location = New System.Drawing.Point(12, 223)
        Me.lblOrderNumber.Text = "Järjestys"
        Me.lblOrderNumber.Name = "lblOrderNumber"
        '
        'txtOrderNumber
        '
        Me.txtOrderNumber.Location = New System.Drawing.Point(110, 220)
        Me.txtOrderNumber.Size = New System.Drawing.Size(300, 20)
        Me.txtOrderNumber.TabIndex = 8
        Me.txtOrderNumber.Name = "txtOrderNumber"
        '
        'chkIsVisible
        '
        Me.chkIsVisible.AutoSize = True
        Me.chkIsVisible.Location = New System.Drawing.Point(113, 246)
        Me.chkIsVisible.Text = "Näytetään"
        Me.chkIsVisible.UseVisualStyleBackColor = True
        Me.chkIsVisible.TabIndex = 9
        Me.chkIsVisible.Name = "chkIsVisible"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(254, 278)
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        Me.btnOK.TabIndex = 10
        Me.btnOK.Name = "btnOK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(335, 278)
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.Text = "Peruuta"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Name = "btnCancel"
        '
        'fReportCondition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 312)
        Me.Controls.Add(Me.lblLabelText)
        Me.Controls.Add(Me.txtLabelText)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblTable)
        Me.Controls.Add(Me.txtTable)
        Me.Controls.Add(Me.lblField)
        Me.Controls.Add(Me.txtField)
        Me.Controls.Add(Me.lblFieldType)
        Me.Controls.Add(Me.cmbFieldType)
        Me.Controls.Add(Me.lblView)
        Me.Controls.Add(Me.txtView)
        Me.Controls.Add(Me.lblControlType)
        Me.Controls.Add(Me.cmbControlType)
        Me.Controls.Add(Me.lblDefaultValue)
        Me.Controls.Add(Me.txtDefaultValue)
        Me.Controls.Add(Me.lblOrderNumber)
        Me.Controls.Add(Me.txtOrderNumber)
        Me.Controls.Add(Me.chkIsVisible)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.Name = "fReportCondition"
        Me.Text = "Rajausehto"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLabelText As System.Windows.Forms.Label
    Friend WithEvents txtLabelText As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblTable As System.Windows.Forms.Label
    Friend WithEvents txtTable As System.Windows.Forms.TextBox
    Friend WithEvents lblField As System.Windows.Forms.Label
    Friend WithEvents txtField As System.Windows.Forms.TextBox
    Friend WithEvents lblFieldType As System.Windows.Forms.Label
    Friend WithEvents cmbFieldType As System.Windows.Forms.ComboBox
    Friend WithEvents lblView As System.Windows.Forms.Label
    Friend WithEvents txtView As System.Windows.Forms.TextBox
    Friend WithEvents lblControlType As System.Windows.Forms.Label
    Friend WithEvents cmbControlType As System.Windows.Forms.ComboBox
    Friend WithEvents lblDefaultValue As System.Windows.Forms.Label
    Friend WithEvents txtDefaultValue As System.Windows.Forms.TextBox
    Friend WithEvents lblOrderNumber As System.Windows.Forms.Label
    Friend WithEvents txtOrderNumber As System.Windows.Forms.TextBox
    Friend WithEvents chkIsVisible As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class

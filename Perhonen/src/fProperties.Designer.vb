<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fProperties
  Inherits Base.fBaseMainForm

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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fProperties))
    Me.txtPropertyNumber = New System.Windows.Forms.TextBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.MenuStrip = New System.Windows.Forms.MenuStrip()
    Me.mnuFunctions = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuChangePropertyNumber = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuImportFrom = New System.Windows.Forms.ToolStripMenuItem()
    Me.txtPropertyDescription = New System.Windows.Forms.TextBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
    Me.txtNumber = New System.Windows.Forms.TextBox()
    Me.txtPropertyVatRegistrationNumber = New System.Windows.Forms.TextBox()
    Me.TextBox1 = New System.Windows.Forms.TextBox()
    Me.TextBox2 = New System.Windows.Forms.TextBox()
    Me.TextBox3 = New System.Windows.Forms.TextBox()
    Me.TextBox4 = New System.Windows.Forms.TextBox()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.chkPropertyShowInTask = New System.Windows.Forms.CheckBox()
    Me.chkPropertyShowInCustomer = New System.Windows.Forms.CheckBox()
    Me.MenuStrip.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'txtPropertyNumber
    '
    Me.txtPropertyNumber.Location = New System.Drawing.Point(88, 27)
    Me.txtPropertyNumber.Name = "txtPropertyNumber"
    Me.txtPropertyNumber.Size = New System.Drawing.Size(80, 20)
    Me.txtPropertyNumber.TabIndex = 1
    Me.txtPropertyNumber.TabStop = False
    Me.txtPropertyNumber.Tag = "[Properties.PropertyNumber][readonly]"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Location = New System.Drawing.Point(38, 30)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(44, 13)
    Me.Label1.TabIndex = 8
    Me.Label1.Text = "Numero"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'MenuStrip
    '
    Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFunctions})
    Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
    Me.MenuStrip.Name = "MenuStrip"
    Me.MenuStrip.Size = New System.Drawing.Size(428, 24)
    Me.MenuStrip.TabIndex = 19
    Me.MenuStrip.Text = "MenuStrip2"
    '
    'mnuFunctions
    '
    Me.mnuFunctions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuChangePropertyNumber})
    Me.mnuFunctions.Image = CType(resources.GetObject("mnuFunctions.Image"), System.Drawing.Image)
    Me.mnuFunctions.Name = "mnuFunctions"
    Me.mnuFunctions.Size = New System.Drawing.Size(91, 20)
    Me.mnuFunctions.Text = "Toiminnot"
    Me.mnuFunctions.Visible = False
    '
    'mnuChangePropertyNumber
    '
    Me.mnuChangePropertyNumber.Name = "mnuChangePropertyNumber"
    Me.mnuChangePropertyNumber.Size = New System.Drawing.Size(201, 22)
    Me.mnuChangePropertyNumber.Text = "Vaihda asiakasnumero..."
    '
    'mnuImportFrom
    '
    Me.mnuImportFrom.Name = "mnuImportFrom"
    Me.mnuImportFrom.Size = New System.Drawing.Size(32, 19)
    '
    'txtPropertyDescription
    '
    Me.txtPropertyDescription.Location = New System.Drawing.Point(88, 53)
    Me.txtPropertyDescription.Name = "txtPropertyDescription"
    Me.txtPropertyDescription.Size = New System.Drawing.Size(168, 20)
    Me.txtPropertyDescription.TabIndex = 2
    Me.txtPropertyDescription.Tag = "[Properties.PropertyDescription]"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.BackColor = System.Drawing.Color.Transparent
    Me.Label3.Location = New System.Drawing.Point(55, 56)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(27, 13)
    Me.Label3.TabIndex = 8
    Me.Label3.Text = "Nimi"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'ToolTip
    '
    Me.ToolTip.IsBalloon = True
    '
    'txtNumber
    '
    Me.txtNumber.Location = New System.Drawing.Point(89, 59)
    Me.txtNumber.Name = "txtNumber"
    Me.txtNumber.Size = New System.Drawing.Size(100, 20)
    Me.txtNumber.TabIndex = 12
    Me.txtNumber.Tag = "[Property.PropertyNumber]"
    '
    'txtPropertyVatRegistrationNumber
    '
    Me.txtPropertyVatRegistrationNumber.Location = New System.Drawing.Point(89, 79)
    Me.txtPropertyVatRegistrationNumber.Name = "txtPropertyVatRegistrationNumber"
    Me.txtPropertyVatRegistrationNumber.Size = New System.Drawing.Size(168, 20)
    Me.txtPropertyVatRegistrationNumber.TabIndex = 57
    Me.txtPropertyVatRegistrationNumber.Tag = "[Property.PropertyVatRegistrationNumber]"
    '
    'TextBox1
    '
    Me.TextBox1.Location = New System.Drawing.Point(89, 105)
    Me.TextBox1.Name = "TextBox1"
    Me.TextBox1.Size = New System.Drawing.Size(168, 20)
    Me.TextBox1.TabIndex = 57
    Me.TextBox1.Tag = "[Property.PropertyName1]"
    '
    'TextBox2
    '
    Me.TextBox2.Location = New System.Drawing.Point(89, 125)
    Me.TextBox2.Name = "TextBox2"
    Me.TextBox2.Size = New System.Drawing.Size(168, 20)
    Me.TextBox2.TabIndex = 59
    Me.TextBox2.Tag = "[Property.PropertyName2]"
    '
    'TextBox3
    '
    Me.TextBox3.Location = New System.Drawing.Point(89, 145)
    Me.TextBox3.Name = "TextBox3"
    Me.TextBox3.Size = New System.Drawing.Size(168, 20)
    Me.TextBox3.TabIndex = 58
    Me.TextBox3.Tag = "[Property.PropertyAddress1]"
    '
    'TextBox4
    '
    Me.TextBox4.Location = New System.Drawing.Point(89, 165)
    Me.TextBox4.Name = "TextBox4"
    Me.TextBox4.Size = New System.Drawing.Size(168, 20)
    Me.TextBox4.TabIndex = 55
    Me.TextBox4.Tag = "[Property.PropertyAddress2]"
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.chkPropertyShowInTask)
    Me.GroupBox1.Controls.Add(Me.chkPropertyShowInCustomer)
    Me.GroupBox1.Location = New System.Drawing.Point(88, 79)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(154, 69)
    Me.GroupBox1.TabIndex = 20
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Käyttökohteet"
    '
    'chkPropertyShowInTask
    '
    Me.chkPropertyShowInTask.AutoSize = True
    Me.chkPropertyShowInTask.Location = New System.Drawing.Point(6, 42)
    Me.chkPropertyShowInTask.Name = "chkPropertyShowInTask"
    Me.chkPropertyShowInTask.Size = New System.Drawing.Size(83, 17)
    Me.chkPropertyShowInTask.TabIndex = 1
    Me.chkPropertyShowInTask.Tag = "[Properties.PropertyShowInTask]"
    Me.chkPropertyShowInTask.Text = "Tapahtumat"
    Me.chkPropertyShowInTask.UseVisualStyleBackColor = True
    '
    'chkPropertyShowInCustomer
    '
    Me.chkPropertyShowInCustomer.AutoSize = True
    Me.chkPropertyShowInCustomer.Location = New System.Drawing.Point(6, 19)
    Me.chkPropertyShowInCustomer.Name = "chkPropertyShowInCustomer"
    Me.chkPropertyShowInCustomer.Size = New System.Drawing.Size(73, 17)
    Me.chkPropertyShowInCustomer.TabIndex = 0
    Me.chkPropertyShowInCustomer.Tag = "[Properties.PropertyShowInCustomer]"
    Me.chkPropertyShowInCustomer.Text = "Asiakkaat"
    Me.chkPropertyShowInCustomer.UseVisualStyleBackColor = True
    '
    'fProperties
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(428, 188)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.txtPropertyDescription)
    Me.Controls.Add(Me.MenuStrip)
    Me.Controls.Add(Me.txtPropertyNumber)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimumSize = New System.Drawing.Size(444, 226)
    Me.Name = "fProperties"
    Me.Text = "Ominaisuus"
    Me.Controls.SetChildIndex(Me.Label1, 0)
    Me.Controls.SetChildIndex(Me.Label3, 0)
    Me.Controls.SetChildIndex(Me.txtPropertyNumber, 0)
    Me.Controls.SetChildIndex(Me.MenuStrip, 0)
    Me.Controls.SetChildIndex(Me.txtPropertyDescription, 0)
    Me.Controls.SetChildIndex(Me.GroupBox1, 0)
    Me.MenuStrip.ResumeLayout(False)
    Me.MenuStrip.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents txtPropertyNumber As System.Windows.Forms.TextBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
  Friend WithEvents txtPropertyDescription As System.Windows.Forms.TextBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
  Friend WithEvents txtNumber As System.Windows.Forms.TextBox
  Friend WithEvents txtPropertyVatRegistrationNumber As System.Windows.Forms.TextBox
  Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
  Public WithEvents mnuImportFrom As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuFunctions As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuChangePropertyNumber As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents chkPropertyShowInTask As System.Windows.Forms.CheckBox
  Friend WithEvents chkPropertyShowInCustomer As System.Windows.Forms.CheckBox
End Class

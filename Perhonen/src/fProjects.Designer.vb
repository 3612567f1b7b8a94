<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fProjects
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fProjects))
        Me.txtProjectNumber = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnuFunctions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangePropertyNumber = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportFrom = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtProjectName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.txtPropertyVatRegistrationNumber = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.txtProjectInfo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtProjectNumber
        '
        Me.txtProjectNumber.Location = New System.Drawing.Point(88, 27)
        Me.txtProjectNumber.Name = "txtProjectNumber"
        Me.txtProjectNumber.Size = New System.Drawing.Size(80, 20)
        Me.txtProjectNumber.TabIndex = 1
        Me.txtProjectNumber.TabStop = False
        Me.txtProjectNumber.Tag = "[Project.ProjectNumber][readonly]"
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
        Me.MenuStrip.Visible = False
        '
        'mnuFunctions
        '
        Me.mnuFunctions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuChangePropertyNumber})
        Me.mnuFunctions.Image = CType(resources.GetObject("mnuFunctions.Image"), System.Drawing.Image)
        Me.mnuFunctions.Name = "mnuFunctions"
        Me.mnuFunctions.Size = New System.Drawing.Size(90, 20)
        Me.mnuFunctions.Text = "Toiminnot"
        '
        'mnuChangePropertyNumber
        '
        Me.mnuChangePropertyNumber.Name = "mnuChangePropertyNumber"
        Me.mnuChangePropertyNumber.Size = New System.Drawing.Size(203, 22)
        Me.mnuChangePropertyNumber.Text = "Vaihda projektinumero..."
        '
        'mnuImportFrom
        '
        Me.mnuImportFrom.Name = "mnuImportFrom"
        Me.mnuImportFrom.Size = New System.Drawing.Size(32, 19)
        '
        'txtProjectName
        '
        Me.txtProjectName.Location = New System.Drawing.Point(88, 53)
        Me.txtProjectName.Name = "txtProjectName"
        Me.txtProjectName.Size = New System.Drawing.Size(168, 20)
        Me.txtProjectName.TabIndex = 2
        Me.txtProjectName.Tag = "[Project.ProjectName]"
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
        'txtProjectInfo
        '
        Me.txtProjectInfo.Location = New System.Drawing.Point(88, 79)
        Me.txtProjectInfo.Multiline = True
        Me.txtProjectInfo.Name = "txtProjectInfo"
        Me.txtProjectInfo.Size = New System.Drawing.Size(328, 75)
        Me.txtProjectInfo.TabIndex = 20
        Me.txtProjectInfo.Tag = "[Project.ProjectInfo]"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(30, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Lisätiedot"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fProjects
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(428, 188)
        Me.Controls.Add(Me.txtProjectInfo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtProjectName)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.txtProjectNumber)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(444, 226)
        Me.Name = "fProjects"
        Me.Text = "Projekti"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtProjectNumber, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip, 0)
        Me.Controls.SetChildIndex(Me.txtProjectName, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtProjectInfo, 0)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtProjectNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents txtProjectName As System.Windows.Forms.TextBox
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
    Friend WithEvents txtProjectInfo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fChooseMembers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fChooseMembers))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.comMemberTypeNumber = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.comMemberAgeGroupNumber = New System.Windows.Forms.ComboBox()
        Me.btnSearchCustomers = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.comMemberTypeNumber)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.comMemberAgeGroupNumber)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(236, 80)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Anna hakuehto"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(33, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "Tyyppi"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'comMemberTypeNumber
        '
        Me.comMemberTypeNumber.FormattingEnabled = True
        Me.comMemberTypeNumber.Location = New System.Drawing.Point(81, 21)
        Me.comMemberTypeNumber.Name = "comMemberTypeNumber"
        Me.comMemberTypeNumber.Size = New System.Drawing.Size(142, 21)
        Me.comMemberTypeNumber.TabIndex = 26
        Me.comMemberTypeNumber.Tag = "[Customer.MemberTypeNumber]"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(21, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 13)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Ikäluokka"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'comMemberAgeGroupNumber
        '
        Me.comMemberAgeGroupNumber.FormattingEnabled = True
        Me.comMemberAgeGroupNumber.Location = New System.Drawing.Point(81, 48)
        Me.comMemberAgeGroupNumber.Name = "comMemberAgeGroupNumber"
        Me.comMemberAgeGroupNumber.Size = New System.Drawing.Size(142, 21)
        Me.comMemberAgeGroupNumber.TabIndex = 27
        Me.comMemberAgeGroupNumber.Tag = "[Customer.MemberAgeGroupNumber]"
        '
        'btnSearchCustomers
        '
        Me.btnSearchCustomers.Location = New System.Drawing.Point(133, 98)
        Me.btnSearchCustomers.Name = "btnSearchCustomers"
        Me.btnSearchCustomers.Size = New System.Drawing.Size(109, 23)
        Me.btnSearchCustomers.TabIndex = 1
        Me.btnSearchCustomers.Text = "Hae"
        Me.btnSearchCustomers.UseVisualStyleBackColor = True
        '
        'fChooseMembers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(250, 128)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSearchCustomers)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fChooseMembers"
        Me.Text = "Valitse jäsenet"
        Me.Controls.SetChildIndex(Me.btnSearchCustomers, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSearchCustomers As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents comMemberTypeNumber As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents comMemberAgeGroupNumber As System.Windows.Forms.ComboBox
End Class

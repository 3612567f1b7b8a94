<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fCustomerGroup
    Inherits Global.Base.fBaseMainForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fCustomerGroup))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.txtCustomerGroupName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.txtCustomerVatRegistrationNumber = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(417, 24)
        Me.MenuStrip.TabIndex = 19
        Me.MenuStrip.Text = "MenuStrip2"
        '
        'txtCustomerGroupName
        '
        Me.txtCustomerGroupName.Location = New System.Drawing.Point(149, 36)
        Me.txtCustomerGroupName.Name = "txtCustomerGroupName"
        Me.txtCustomerGroupName.Size = New System.Drawing.Size(220, 20)
        Me.txtCustomerGroupName.TabIndex = 2
        Me.txtCustomerGroupName.Tag = "[CustomerGroup.CustomerGroupName]"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Asiakasryhmän nimi"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNumber
        '
        Me.txtNumber.Location = New System.Drawing.Point(89, 59)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtNumber.TabIndex = 12
        Me.txtNumber.Tag = "[Customer.CustomerNumber]"
        '
        'txtCustomerVatRegistrationNumber
        '
        Me.txtCustomerVatRegistrationNumber.Location = New System.Drawing.Point(89, 79)
        Me.txtCustomerVatRegistrationNumber.Name = "txtCustomerVatRegistrationNumber"
        Me.txtCustomerVatRegistrationNumber.Size = New System.Drawing.Size(168, 20)
        Me.txtCustomerVatRegistrationNumber.TabIndex = 57
        Me.txtCustomerVatRegistrationNumber.Tag = "[Customer.CustomerVatRegistrationNumber]"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(89, 105)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(168, 20)
        Me.TextBox1.TabIndex = 57
        Me.TextBox1.Tag = "[Customer.CustomerName1]"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(89, 125)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(168, 20)
        Me.TextBox2.TabIndex = 59
        Me.TextBox2.Tag = "[Customer.CustomerName2]"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(89, 145)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(168, 20)
        Me.TextBox3.TabIndex = 58
        Me.TextBox3.Tag = "[Customer.CustomerAddress1]"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(89, 165)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(168, 20)
        Me.TextBox4.TabIndex = 55
        Me.TextBox4.Tag = "[Customer.CustomerAddress2]"
        '
        'fCustomerGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(417, 101)
        Me.Controls.Add(Me.txtCustomerGroupName)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.Label3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fCustomerGroup"
        Me.Tag = ""
        Me.Text = "Asiakasryhmä"
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip, 0)
        Me.Controls.SetChildIndex(Me.txtCustomerGroupName, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents txtCustomerGroupName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerVatRegistrationNumber As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
End Class

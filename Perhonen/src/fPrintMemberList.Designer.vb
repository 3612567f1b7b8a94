<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fPrintMemberList
    Inherits BaseCrystal.fBasePrintForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fPrintMemberList))
        Me.Label1 = New System.Windows.Forms.Label
        Me.comOrderBy = New System.Windows.Forms.ComboBox
        Me.btnSortOrder = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Järjestys"
        '
        'comOrderBy
        '
        Me.comOrderBy.FormattingEnabled = True
        Me.comOrderBy.Location = New System.Drawing.Point(73, 33)
        Me.comOrderBy.Name = "comOrderBy"
        Me.comOrderBy.Size = New System.Drawing.Size(121, 21)
        Me.comOrderBy.TabIndex = 61
        '
        'btnSortOrder
        '
        Me.btnSortOrder.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSortOrder.Image = My.Resources.Resources.sort_asc
        Me.btnSortOrder.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnSortOrder.Location = New System.Drawing.Point(353, 30)
        Me.btnSortOrder.Name = "btnSortOrder"
        Me.btnSortOrder.Size = New System.Drawing.Size(38, 38)
        Me.btnSortOrder.TabIndex = 64
        Me.btnSortOrder.UseVisualStyleBackColor = True
        '
        'fPrintCustomerList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 98)
        Me.Controls.Add(Me.btnSortOrder)
        Me.Controls.Add(Me.comOrderBy)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(400, 111)
        Me.Name = "fPrintCustomerList"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.comOrderBy, 0)
        Me.Controls.SetChildIndex(Me.btnSortOrder, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents comOrderBy As System.Windows.Forms.ComboBox
    Friend WithEvents btnSortOrder As System.Windows.Forms.Button
End Class

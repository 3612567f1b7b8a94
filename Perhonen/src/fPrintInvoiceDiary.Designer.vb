<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fPrintInvoiceDiary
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fPrintInvoiceDiary))
        Me.lblDate = New System.Windows.Forms.Label
        Me.dtInvoiceDateStart = New System.Windows.Forms.DateTimePicker
        Me.dtInvoiceDateEnd = New System.Windows.Forms.DateTimePicker
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.txtCustomerName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(5, 34)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(63, 13)
        Me.lblDate.TabIndex = 61
        Me.lblDate.Text = "Päivämäärä"
        '
        'dtInvoiceDateStart
        '
        Me.dtInvoiceDateStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtInvoiceDateStart.Location = New System.Drawing.Point(83, 32)
        Me.dtInvoiceDateStart.Name = "dtInvoiceDateStart"
        Me.dtInvoiceDateStart.Size = New System.Drawing.Size(101, 20)
        Me.dtInvoiceDateStart.TabIndex = 62
        Me.dtInvoiceDateStart.Tag = "#SAVE#"
        '
        'dtInvoiceDateEnd
        '
        Me.dtInvoiceDateEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtInvoiceDateEnd.Location = New System.Drawing.Point(190, 32)
        Me.dtInvoiceDateEnd.Name = "dtInvoiceDateEnd"
        Me.dtInvoiceDateEnd.Size = New System.Drawing.Size(101, 20)
        Me.dtInvoiceDateEnd.TabIndex = 63
        Me.dtInvoiceDateEnd.Tag = "#SAVE#"
        '
        'btnPrevious
        '
        Me.btnPrevious.Image = CType(resources.GetObject("btnPrevious.Image"), System.Drawing.Image)
        Me.btnPrevious.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrevious.Location = New System.Drawing.Point(293, 32)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(20, 20)
        Me.btnPrevious.TabIndex = 67
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNext.Location = New System.Drawing.Point(312, 32)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(20, 20)
        Me.btnNext.TabIndex = 68
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'txtCustomerName
        '
        Me.txtCustomerName.Location = New System.Drawing.Point(83, 57)
        Me.txtCustomerName.Name = "txtCustomerName"
        Me.txtCustomerName.Size = New System.Drawing.Size(208, 20)
        Me.txtCustomerName.TabIndex = 69
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 61
        Me.Label1.Text = "Nimi"
        '
        'fPrintInvoiceDiary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(394, 105)
        Me.Controls.Add(Me.txtCustomerName)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.dtInvoiceDateEnd)
        Me.Controls.Add(Me.dtInvoiceDateStart)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblDate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(400, 38)
        Me.Name = "fPrintInvoiceDiary"
        Me.Controls.SetChildIndex(Me.lblDate, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.dtInvoiceDateStart, 0)
        Me.Controls.SetChildIndex(Me.dtInvoiceDateEnd, 0)
        Me.Controls.SetChildIndex(Me.btnNext, 0)
        Me.Controls.SetChildIndex(Me.btnPrevious, 0)
        Me.Controls.SetChildIndex(Me.txtCustomerName, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDates As System.Windows.Forms.Label
    Friend WithEvents dtStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents dtInvoiceDateStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtInvoiceDateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents txtCustomerName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fError
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fError))
        Me.txtErrorDescription = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnSendError = New System.Windows.Forms.Button()
        Me.txtUserInfo = New System.Windows.Forms.TextBox()
        Me.btnRestartProgram = New System.Windows.Forms.Button()
        Me.btnIgnoreErrors = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtErrorMessage = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtErrorDescription
        '
        Me.txtErrorDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtErrorDescription.Location = New System.Drawing.Point(3, 16)
        Me.txtErrorDescription.Multiline = True
        Me.txtErrorDescription.Name = "txtErrorDescription"
        Me.txtErrorDescription.ReadOnly = True
        Me.txtErrorDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtErrorDescription.Size = New System.Drawing.Size(705, 119)
        Me.txtErrorDescription.TabIndex = 1
        Me.txtErrorDescription.TabStop = False
        Me.ToolTip1.SetToolTip(Me.txtErrorDescription, "Ohjelman generoima tekninen kuvaus, josta näkee missä yhteydessä virhe tuli. Useim" &
        "miten tämän on varsin kryptisen näköinen")
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(615, 393)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(98, 27)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Tag = ""
        Me.btnOK.Text = "Jatka"
        Me.ToolTip1.SetToolTip(Me.btnOK, "Sulkee näytön ja voit jatkaa ohjelman käyttöä.")
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnSendError
        '
        Me.btnSendError.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSendError.AutoSize = True
        Me.btnSendError.Location = New System.Drawing.Point(6, 393)
        Me.btnSendError.Name = "btnSendError"
        Me.btnSendError.Size = New System.Drawing.Size(168, 27)
        Me.btnSendError.TabIndex = 2
        Me.btnSendError.Text = "Lähetä virheilmoitus tekijöille"
        Me.ToolTip1.SetToolTip(Me.btnSendError, "Lähettää virheilmoituksen tekijöille tiedoksi.")
        Me.btnSendError.UseVisualStyleBackColor = True
        '
        'txtUserInfo
        '
        Me.txtUserInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtUserInfo.Location = New System.Drawing.Point(3, 45)
        Me.txtUserInfo.MaxLength = 1000
        Me.txtUserInfo.Multiline = True
        Me.txtUserInfo.Name = "txtUserInfo"
        Me.txtUserInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtUserInfo.Size = New System.Drawing.Size(701, 121)
        Me.txtUserInfo.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtUserInfo, "Kirjoita tähän mahdollisia lisätietoja, jotka mahdollisesti auttavat virheen sel" &
        "vittämisessä esim. missä tilanteessa virheilmoitus tuli.")
        '
        'btnRestartProgram
        '
        Me.btnRestartProgram.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRestartProgram.Location = New System.Drawing.Point(441, 393)
        Me.btnRestartProgram.Name = "btnRestartProgram"
        Me.btnRestartProgram.Size = New System.Drawing.Size(168, 27)
        Me.btnRestartProgram.TabIndex = 4
        Me.btnRestartProgram.Tag = ""
        Me.btnRestartProgram.Text = "Käynnistä ohjelma uudestaan"
        Me.ToolTip1.SetToolTip(Me.btnRestartProgram, "Sulkee ohjelman ja käynnistää sen uudelleen. Joissakin virhetilanteissa tämä aut" &
        "taa.")
        Me.btnRestartProgram.UseVisualStyleBackColor = True
        '
        'btnIgnoreErrors
        '
        Me.btnIgnoreErrors.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnIgnoreErrors.Location = New System.Drawing.Point(180, 393)
        Me.btnIgnoreErrors.Name = "btnIgnoreErrors"
        Me.btnIgnoreErrors.Size = New System.Drawing.Size(168, 27)
        Me.btnIgnoreErrors.TabIndex = 3
        Me.btnIgnoreErrors.Text = "Älä näytä virheitä enää"
        Me.ToolTip1.SetToolTip(Me.btnIgnoreErrors, "Painamalla tätä et saa enää yleisiä virheilmoituksia näyttöön ennen kun suljet ja " &
        "avaat ohjelman uudelleen.")
        Me.btnIgnoreErrors.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtErrorDescription)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 74)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(711, 138)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Virheen kuvaus"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtUserInfo)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtEmail)
        Me.GroupBox2.Controls.Add(Me.txtName)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 218)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(707, 169)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Voit kirjoittaa tähän lisätietoja virheen tapahtumista (esim. missä tilanteessa vi" &
    "rhe tuli)"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(263, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Tag = ""
        Me.Label2.Text = "Sähköpostiosoite"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Tag = ""
        Me.Label1.Text = "Nimi"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.Location = New System.Drawing.Point(360, 19)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(344, 20)
        Me.txtEmail.TabIndex = 1
        Me.txtEmail.Tag = "#SAVE#"
        Me.ToolTip1.SetToolTip(Me.txtEmail, "Pakollinen tieto. Kirjoita tähän sähköpostiosoitteesi, jotta voimme vastata sinul" &
        "le sähköpostilla.")
        '
        'txtName
        '
        Me.txtName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtName.Location = New System.Drawing.Point(42, 19)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(193, 20)
        Me.txtName.TabIndex = 0
        Me.txtName.Tag = "#SAVE#"
        Me.ToolTip1.SetToolTip(Me.txtName, "Vapaaehtoinen. Kirjoita tähän nimesi, jotta tiedämme kuka olet.")
        Me.ToolTip1.IsBalloon = True
        '
        'txtErrorMessage
        '
        Me.txtErrorMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtErrorMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtErrorMessage.Location = New System.Drawing.Point(3, 20)
        Me.txtErrorMessage.Multiline = True
        Me.txtErrorMessage.Name = "txtErrorMessage"
        Me.txtErrorMessage.ReadOnly = True
        Me.txtErrorMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtErrorMessage.Size = New System.Drawing.Size(705, 42)
        Me.txtErrorMessage.TabIndex = 1
        Me.txtErrorMessage.TabStop = False
        Me.ToolTip1.SetToolTip(Me.txtErrorMessage, "Virheilmoitus")
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.txtErrorMessage)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Tai Le", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(2, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(711, 65)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Virhe"
        '
        'fError
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(718, 426)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnIgnoreErrors)
        Me.Controls.Add(Me.btnRestartProgram)
        Me.Controls.Add(Me.btnSendError)
        Me.Controls.Add(Me.btnOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(650, 450)
        Me.Name = "fError"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Yleinen virhe ohjelmassa"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtErrorDescription As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnSendError As System.Windows.Forms.Button
    Friend WithEvents txtUserInfo As System.Windows.Forms.TextBox
    Friend WithEvents btnRestartProgram As System.Windows.Forms.Button
    Friend WithEvents btnIgnoreErrors As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtErrorMessage As System.Windows.Forms.TextBox

End Class

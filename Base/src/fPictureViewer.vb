''' <summary>
''' Shows one picture file in a form's picture box and keeps that form instance alive between
''' showings. ShowFile records the path, loads the image and then sets the loaded flag. On the
''' form's first load, the Load handler calls ShowFile with FileLocation only if that flag is still
''' false. A caller can therefore either call ShowFile directly or set FileLocation before first
''' showing the form.
''' </summary>
Public Class fPictureViewer

    '-----------------------------------------------------------------------------------------------
    Private m_strFileLocation As String
    '-----------------------------------------------------------------------------------------------
    Private m_bAlreadyLoadedFile As Boolean = False
    '-----------------------------------------------------------------------------------------------

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    '-----------------------------------------------------------------------------------------------
    Public Sub ShowFile(ByVal strFileLocation As String)

        FileLocation = strFileLocation
        ' PictureBox.Load reads the image synchronously, so a bad path raises here and the next
        ' line is skipped.
        pictureBox.Load(strFileLocation)
        ' Set only after a successful load, so a failed load leaves the flag false.
        AlreadyLoadedFile = True

    End Sub
    '-----------------------------------------------------------------------------------------------
    Private Sub fWPictureViewer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
     Handles Me.FormClosing
        ' A close request from the user is cancelled and the form is only hidden. This keeps the same
        ' instance and its picture ready to be shown again.
        If e.CloseReason = Windows.Forms.CloseReason.UserClosing Then
            Me.Hide()
            e.Cancel = True
        End If
    End Sub

    Private Sub fPictureViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Load fires once per form instance, on its first showing; hiding and reshowing does not
        ' run it again.
        If Not AlreadyLoadedFile Then
            ShowFile(FileLocation)
        End If

    End Sub
    '-----------------------------------------------------------------------------------------------
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' For a form shown with ShowDialog, setting DialogResult ends the dialog and returns this
        ' value to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub
    '-----------------------------------------------------------------------------------------------

#Region "Properties"

    '-----------------------------------------------------------------------------------------------
    Public Property FileLocation() As String
        Get
            Return m_strFileLocation
        End Get
        Set(ByVal Value As String)
            m_strFileLocation = Value
        End Set
    End Property
    '-----------------------------------------------------------------------------------------------
    Public Property AlreadyLoadedFile() As Boolean
        Get
            Return m_bAlreadyLoadedFile
        End Get
        Set(ByVal Value As Boolean)
            m_bAlreadyLoadedFile = Value
        End Set
    End Property
    '-----------------------------------------------------------------------------------------------

#End Region 'Properties


End Class

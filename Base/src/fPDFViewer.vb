''' <summary>
''' Displays a file either in an embedded browser, for PDF files, or in a picture box, for anything
''' else. LoadFile remembers the last path and does nothing when asked for the same path again. A
''' user close only hides the form, so one instance and its remembered path can be reused.
''' </summary>
Public Class fPDFViewer

#Region " Properties "
    Private m_strFileLocation As String
    Public Property FileLocation() As String
        Get
            Return m_strFileLocation
        End Get
        Set(ByVal value As String)
            m_strFileLocation = value
        End Set
    End Property

    ''' <summary>
    ''' This is set to True only after a PDF finishes loading, and nothing here sets it back to
    ''' False.
    ''' </summary>
    Private m_bAlreadyLoadedFile As Boolean = False
    Public Property AlreadyLoadedFile() As Boolean
        Get
            Return m_bAlreadyLoadedFile
        End Get
        Set(ByVal value As Boolean)
            m_bAlreadyLoadedFile = value
        End Set
    End Property
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        webBrowser.AllowWebBrowserDrop = False
        webBrowser.IsWebBrowserContextMenuEnabled = False

        Me.Hide()
    End Sub

    Public Sub LoadFile(ByVal strFileLocation As String)
        ' An empty path, or a path equal to the one already loaded, returns without reloading.
        If strFileLocation <> "" AndAlso CommonLib.Conversions.ConvStr(FileLocation, "") <> strFileLocation Then
            FileLocation = strFileLocation

            Dim bPdf As Boolean = False
            ' The extension is lowercased, so "Report.PDF" yields ".pdf" and takes the browser
            ' path.
            If System.IO.Path.GetExtension(FileLocation).ToLower().Contains(".pdf") Then
                bPdf = True
            End If

            If bPdf Then
                webBrowser.Visible = True
                pictureBox.Visible = False
                webBrowser.Navigate(FileLocation)
                ' This loop pumps messages every 100 ms until the document is complete, so
                ' LoadFile returns only once the PDF has loaded. There is no time limit.
                While webBrowser.ReadyState <> WebBrowserReadyState.Complete
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(100)
                End While
                AlreadyLoadedFile = True
            Else
                webBrowser.Visible = False
                pictureBox.Visible = True
                Try
                    pictureBox.Load(FileLocation)
                Catch
                    ' Clearing the path keeps a retry of the same file from being skipped by the
                    ' same-path check. The original exception is then rethrown.
                    FileLocation = Nothing
                    Throw
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' A user close only hides the form, so the instance and its loaded file survive for the next
    ''' LoadFile.
    ''' </summary>
    Private Sub fWebBrowser_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            Me.Hide()
            e.Cancel = True
        End If
    End Sub

    Private Sub fBasePreview_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class

Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports CollectionInformationServiceLib.InformationService

Public Class fError

    ''' <summary>
    ''' Shared across every instance of the form: once set to True by btnIgnoreErrors_Click, each
    ''' dialog opened afterwards in the process cancels itself during Load, and no code here sets it
    ''' back to False.
    ''' </summary>
    Public Shared _bIgnoreErrors As Boolean = False

    ''' <summary>
    ''' Stores the exception, explanation and version in properties that fError_Load and
    ''' btnSendError_Click read later; InitializeComponent runs first so the text boxes exist before
    ''' Load fills them.
    ''' </summary>
    Public Sub New(ByVal oException As System.Exception, ByVal strExplanation As String, ByVal strProgramVersion As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Exception = oException
        ErrorExplanation = strExplanation
        Me.ProgramVersion = strProgramVersion
    End Sub

    Public Property Exception() As System.Exception
        Set(ByVal value As System.Exception)
            m_oException = value
        End Set
        Get
            Return m_oException
        End Get
    End Property

    Public Property ErrorExplanation() As String
        Set(ByVal value As String)
            m_strErrorExplanation = value
        End Set
        Get
            Return m_strErrorExplanation
        End Get
    End Property

    Private m_oException As Exception
    Private m_strErrorExplanation As String

    Public Property ProgramVersion() As String
        Set(ByVal value As String)
            m_strProgramVersion = value
        End Set
        Get
            Return m_strProgramVersion
        End Get
    End Property
    Private m_strProgramVersion As String

    'Virheenkäsittelyrutiini kun on kyseessä hallittu virhe
    Public Shared Sub ShowError(ByVal oException As System.Exception, _
                                ByVal strErrorExplanation As String, _
                                ByVal strProgramVersion As String)
        ' Each call shows a new modal form, and any exception raised while building or showing it
        ' is swallowed, so reporting an error does not throw a second one back to the caller.
        Try
            Dim oErrorForm As New fError(oException, strErrorExplanation, strProgramVersion)
            oErrorForm.ShowDialog()
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub fError_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strType As String = "VIRHEEN TYYPPI"
        Dim strFullName As String = ""
        Dim oExceptionType As Type = Nothing

        Me.Cursor = Cursors.Default

        ' With the ignore flag set, the dialog ends as Cancel instead of waiting for the user.
        If _bIgnoreErrors = True Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If

        If Not Exception Is Nothing Then

            ' Muodostetaan oleellinen teksti käyttäjälle
            If Not Exception Is Nothing AndAlso Not Exception.InnerException Is Nothing Then
                oExceptionType = Exception.InnerException.GetType()
            ElseIf Not Exception Is Nothing Then
                oExceptionType = Exception.GetType()
            End If

            If Not oExceptionType Is Nothing Then
                strFullName = oExceptionType.FullName
            End If

            ' Is compares exact types, so only SqlException itself changes the label and a derived
            ' type keeps the default one.
            If oExceptionType Is GetType(Data.SqlClient.SqlException) Then
                strType = "TIETOKANTAVIRHE"
            End If

            ' txtErrorMessage gets only the message; the long description adds the optional
            ' explanation, the type label and the full type name in parentheses.
            Dim strError As String = Exception.Message & vbCrLf
            txtErrorMessage.Text = Exception.Message
            If ErrorExplanation <> "" Then
                strError &= vbCrLf & ErrorExplanation & vbCrLf & vbCrLf
            End If

            strError = "VIRHE" & vbCrLf & strError & vbCrLf & strType & vbCrLf & " (" & strFullName & ")" & vbCrLf

            strError &= vbCrLf & "VIRHEEN JÄLJITYS: " & vbCrLf
            ' ToString is cut at the first occurrence of that SQL Server sentence; InStr is
            ' 1-based, so if it starts at position 120, Left keeps the first 119 characters and
            ' everything from the sentence on is dropped.
            If InStr(Exception.ToString(), "The statement has been terminated.") > 0 Then
                strError &= "" & Strings.Left(Exception.ToString(), InStr(Exception.ToString(), "The statement has been terminated.") - 1) & vbCrLf
            Else
                strError &= "" & Exception.ToString() & vbCrLf
            End If
            ' The inner exception is appended under its own heading and trimmed the same way.
            If Not Exception.InnerException Is Nothing Then
                If InStr(Exception.InnerException.ToString(), "The statement has been terminated.") > 0 Then
                    strError = strError & vbCrLf & "EDELTÄVÄ VIRHE: " & vbCrLf & Strings.Left(Exception.InnerException.ToString(), InStr(Exception.InnerException.ToString(), "The statement has been terminated.") - 1)
                Else
                    strError = strError & vbCrLf & "EDELTÄVÄ VIRHE: " & vbCrLf & Exception.InnerException.ToString()
                End If
            End If

            txtErrorDescription.Text = strError
        Else
            txtErrorDescription.Text = "Virheestä ei ole tarkempia tietoja"
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnSendError_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendError.Click
        Dim ex As Exception

        Try
            ' An empty or whitespace-only address stops here, before anything is sent.
            If txtEmail.Text.Trim = "" Then
                MsgBox("Sähköpostiosoite on pakollinen tieto, jotta voimme vastata sinulle sähköpostilla.", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            ' The header is put in front of the notes box text, and that combined text is what
            ' gets sent.
            Dim strUserInfo As String = "Nimi: " & txtName.Text & vbCrLf & "Sähköpostiosoite: " & txtEmail.Text & vbCrLf & vbCrLf & txtUserInfo.Text

            ' The outer exception is sent, not the inner one used for the label, together with the
            ' name and email header plus notes; the final 0 is passed as is.
            Call CollectionInformationServiceLib.InformationService.SendExceptionInformation( _
                        Exception, ErrorExplanation, strUserInfo, Me.ProgramVersion, 0)

            MsgBox("Virhe vastaanotettu onnistuneesti", MsgBoxStyle.OkOnly)
            ' Success reuses the OK handler, so the dialog closes with DialogResult.OK.
            btnOK_Click(Me, Nothing)
        Catch ex
            ' The cursor is reset only on failure, because on success the form has already closed.
            Me.Cursor = Cursors.Default
            MsgBox("Virheen lähettäminen epäonnistui: " & ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub btnCloseProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestartProgram.Click
        ' Shuts the application down and starts a new instance of it.
        Application.Restart()
    End Sub


    Private Sub btnIgnoreErrors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIgnoreErrors.Click
        ' The dialog that is open now stays open; the flag takes effect when the next error dialog
        ' loads.
        _bIgnoreErrors = True
    End Sub
End Class

''' <summary>
''' Shows an exception in a modal dialog with a readable message built from the exception, its inner
''' exception and an optional explanation. From there the user can send the report with their name,
''' address and notes, restart the application, or stop further error dialogs. ShowError is the
''' entry point: it builds the form with the three values, and the Load handler reads them to fill
''' the message box. The shared ignore flag is set by one button and checked at every later Load, so
''' once it is set, each later dialog asks to close with Cancel.
''' </summary>
Public Class fError

#Region " Properties "
    ''' <summary>
    ''' Shared by all instances for the life of the process, and nothing here resets it to False.
    ''' </summary>
    Public Shared _bIgnoreErrors As Boolean = False

    Private m_oException As Exception
    Public Property Exception() As Exception
        Get
            Return m_oException
        End Get
        Set(ByVal value As Exception)
            m_oException = value
        End Set
    End Property

    Private m_strErrorExplanation As String
    Public Property ErrorExplanation() As String
        Get
            Return m_strErrorExplanation
        End Get
        Set(ByVal value As String)
            m_strErrorExplanation = value
        End Set
    End Property

    Private m_strProgramVersion As String
    Public Property ProgramVersion() As String
        Get
            Return m_strProgramVersion
        End Get
        Set(ByVal value As String)
            m_strProgramVersion = value
        End Set
    End Property
#End Region

#Region " Constructors "
    Public Sub New(ByVal oException As Exception, ByVal strExplanation As String, ByVal strProgramVersion As String)
        InitializeComponent()
        Exception = oException
        ErrorExplanation = strExplanation
        ProgramVersion = strProgramVersion
    End Sub
#End Region

    Private Sub fError_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrorDescription As String = "Virhe"
        Dim strErrorText As String = ""
        Dim oType As Type = Nothing

        If _bIgnoreErrors = True Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If

        If Not Exception Is Nothing Then
            ' The inner exception's type takes precedence when one exists. For example, a wrapper
            ' around an SqlException is reported under the database error description.
            If Not Exception Is Nothing AndAlso Not Exception.InnerException Is Nothing Then
                oType = Exception.InnerException.GetType()
            ElseIf Not Exception Is Nothing Then
                oType = Exception.GetType()
            End If

            If Not oType Is Nothing Then
                strErrorText = oType.FullName
            End If

            ' This compares exact types, so a subclass of SqlException keeps the default
            ' description.
            If oType Is GetType(System.Data.SqlClient.SqlException) Then
                strErrorDescription = "Tietokantavirhe"
            End If

            Dim strAllExceptionMessages As String = ""
            ' In VB, a Nothing explanation compares equal to "", so it is skipped just like an
            ' empty one.
            If ErrorExplanation <> "" Then
                strAllExceptionMessages &= ErrorExplanation & ControlChars.NewLine & ControlChars.NewLine
            End If
            strAllExceptionMessages &= strErrorDescription & " (" & strErrorText & ")" & ControlChars.NewLine
            strAllExceptionMessages &= "Virheviesti: " & ControlChars.NewLine
            If Not Exception.InnerException Is Nothing Then
                Dim strInnerException As String = Exception.InnerException.ToString
                ' InStr is 1-based, so keeping iTerminatedPos - 1 characters drops the marker and
                ' everything after it. For example, a marker at 120 keeps the first 119
                ' characters.
                Dim iTerminatedPos As Integer = InStr(strInnerException, "The statement has been terminated.")
                If iTerminatedPos > 0 Then
                    strInnerException = Strings.Left(strInnerException, iTerminatedPos - 1)
                End If
                strAllExceptionMessages &= "Sisempi virhe: " & ControlChars.NewLine & strInnerException
            End If
            txtErrorMessage.Text = strAllExceptionMessages
        Else
            txtErrorMessage.Text = "Virheestä ei ole tarkempia tietoja"
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnSendError_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendError.Click
        Try
            Cursor = Cursors.WaitCursor

            ' The name and address are prepended to the note text only for sending, so the
            ' note box keeps what the user typed.
            Dim strUserInfo As String = "Nimi: " & txtName.Text & ControlChars.NewLine & "Sähköpostiosoite: " & txtEmail.Text & ControlChars.NewLine & ControlChars.NewLine & txtUserInfo.Text
            ' This sends the original exception object, not the text built for display. The typed
            ' notes are combined with the name and address.
            InformationServiceLib.cInformationService.SendExceptionInformation(Exception, ErrorExplanation, strUserInfo, ProgramVersion, 0)

            MsgBox("Virhe vastaanotettu onnistuneesti")
            ' On success, the OK handler is reused to close the dialog with OK. The cursor reset
            ' on the next line still runs.
            btnOK_Click(Me, Nothing)

            Cursor = Cursors.Default
        Catch oException As Exception
            Cursor = Cursors.Default
            MsgBox("Virheen lähetys epäonnistui: " & oException.Message)
        End Try
    End Sub

    Private Sub btnCloseProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestartProgram.Click
        Application.Restart()
    End Sub

    Private Sub btnIgnoreErrors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIgnoreErrors.Click
        ' This takes effect only at the next dialog's Load, so the current dialog stays open.
        _bIgnoreErrors = True
    End Sub

    Public Shared Sub ShowError(ByVal oException As Exception, ByVal strErrorExplanation As String, ByVal strProgramVersion As String)
        Try
            ' Any exception raised while building or showing the dialog is discarded, so reporting
            ' one error cannot raise another.
            Dim oError As New fError(oException, strErrorExplanation, strProgramVersion)
            oError.ShowDialog()
        Catch oLocException As Exception

        End Try
    End Sub

End Class

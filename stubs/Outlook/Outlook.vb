' Stand-in for Microsoft Outlook's interop types (Outlook can't be had here, and Mono has no COM).
' VB's CreateObject("Outlook.Application") finds ApplicationClass by its ProgId. A mail item shown
' with Display is written, with its attachments, as an .eml file into the outbox folder: the
' folder named by the environment variable OUTLOOK_OUTBOX, else Outlook/Outbox under the user's
' local application data.
Imports System.IO
Imports System.Net.Mail
Imports System.Runtime.InteropServices

Public Enum OlItemType
    olMailItem = 0
End Enum

Public Interface Application
    Function CreateItem(ByVal ItemType As OlItemType) As Object
End Interface

<ProgId("Outlook.Application")>
Public Class ApplicationClass
    Implements Application

    Public Function CreateItem(ByVal ItemType As OlItemType) As Object Implements Application.CreateItem
        Return New MailItemClass
    End Function
End Class

Public Interface _MailItem
    Property [To] As String
    Property Subject As String
    Property Body As String
    ReadOnly Property Attachments As Attachments
    Sub Display(Optional ByVal Modal As Object = Nothing)
End Interface

Public Interface MailItem
    Inherits _MailItem
End Interface

Public Class Attachments
    Friend ReadOnly Paths As New List(Of String)

    Public Function Add(ByVal Source As Object, Optional ByVal Type As Object = Nothing, Optional ByVal Position As Object = Nothing, Optional ByVal DisplayName As Object = Nothing) As Object
        Paths.Add(CStr(Source))
        Return Source
    End Function
End Class

Public Class MailItemClass
    Implements MailItem

    Private ReadOnly m_oAttachments As New Attachments

    Public Property [To] As String Implements _MailItem.To
    Public Property Subject As String Implements _MailItem.Subject
    Public Property Body As String Implements _MailItem.Body

    Public ReadOnly Property Attachments As Attachments Implements _MailItem.Attachments
        Get
            Return m_oAttachments
        End Get
    End Property

    Public Shared Function OutboxFolder() As String
        Dim strFolder As String = Environment.GetEnvironmentVariable("OUTLOOK_OUTBOX")
        If String.IsNullOrEmpty(strFolder) Then
            strFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Outlook", "Outbox")
        End If
        Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    ''' <summary>Writes the draft into the outbox folder as an .eml file.</summary>
    Public Sub Display(Optional ByVal Modal As Object = Nothing) Implements _MailItem.Display
        Using oMessage As New MailMessage()
            oMessage.From = New MailAddress(Environment.UserName & "@localhost")
            For Each strAddress As String In If([To], "").Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                oMessage.To.Add(strAddress.Trim)
            Next
            oMessage.Subject = Subject
            oMessage.Body = Body
            For Each strPath As String In m_oAttachments.Paths
                oMessage.Attachments.Add(New Attachment(strPath))
            Next
            Using oClient As New SmtpClient()
                oClient.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory
                oClient.PickupDirectoryLocation = OutboxFolder()
                oClient.Send(oMessage)
            End Using
        End Using
    End Sub
End Class

' Offers two ways to send mail: one drives a local Outlook installation through COM late binding,
' the other sends directly over SMTP with System.Net.Mail. OutlookExists reports whether the
' Outlook COM class can be created, which OpenOutlookEmail depends on. The Outlook path only opens
' a prefilled draft for the user, while SendMail delivers the message itself.
Imports System.Net.Mail
Imports System.Reflection
Imports System.Runtime.InteropServices

Public Class cMail
    Public Shared Function OutlookExists() As Boolean


        Try
            ' Creating the object may start Outlook; any COM failure, such as Outlook not being
            ' installed, becomes False.
            Dim myApp As Microsoft.Office.Interop.Outlook.Application = CType(CreateObject("Outlook.Application"), Microsoft.Office.Interop.Outlook.Application)

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    Public Shared Sub OpenOutlookEmail(Optional ByVal strTO As String = "", Optional ByVal strSubject As String = "", Optional ByVal strBody As String = "", Optional lstAttachments As List(Of String) = Nothing)
        'http://www.codeproject.com/Tips/440827/How-to-Send-Mail-from-Microsoft-Outlook-in-Csharp

        Dim bUseDotNetAPI As Boolean = True

        ' This call is outside any Try, so if Outlook cannot be created the exception reaches the
        ' caller.
        Dim myApp As Microsoft.Office.Interop.Outlook.Application = CType(CreateObject("Outlook.Application"), Microsoft.Office.Interop.Outlook.Application)

        Dim objMailItem As Microsoft.Office.Interop.Outlook._MailItem =
          CType(myApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem), Microsoft.Office.Interop.Outlook.MailItem)

        objMailItem.To = strTO
        objMailItem.Subject = strSubject
        objMailItem.Body = strBody

        Try
            ' Attachment paths that do not exist are skipped. Any error while attaching is
            ' swallowed, so the draft is still shown with the attachments added so far.
            If lstAttachments IsNot Nothing Then
                For Each strPathToAttachment As String In lstAttachments
                    If My.Computer.FileSystem.FileExists(strPathToAttachment) Then
                        objMailItem.Attachments.Add(strPathToAttachment,
                                                    Microsoft.Office.Interop.Outlook.OlItemType.olMailItem,
                                                    Missing.Value, Missing.Value)
                    End If
                Next
            End If
        Catch ex As Exception

        End Try

        ' Shows the draft to the user instead of sending it.
        objMailItem.Display(Missing.Value)


    End Sub

    Public Shared Sub SendMail(ByVal strFrom As String, ByVal lstTo As List(Of String), ByVal lstCC As List(Of String), ByVal strSubject As String, ByVal strBody As String, ByVal lstAttachments As List(Of String), ByVal strSMTPHost As String)
        ' Null recipient lists are replaced with empty ones so the loops below can run.
        If lstTo Is Nothing Then
            lstTo = New List(Of String)
        End If

        If lstCC Is Nothing Then
            lstCC = New List(Of String)
        End If

        ' When there are no To entries, nothing is sent and no error is raised.
        If lstTo IsNot Nothing AndAlso lstTo.Count > 0 Then
            ' Any failure, such as a bad address, an empty host or an SMTP error, is written to the
            ' console and thrown on to the caller.
            Try
                Dim message As New MailMessage

                message.Subject = strSubject
                message.Body = strBody
                message.From = New MailAddress(strFrom)

                For Each strMailTo As String In lstTo
                    ' Blank entries are skipped. If every To and CC entry is blank, the message
                    ' has no recipients and SmtpClient.Send rejects it.
                    If strMailTo <> "" Then
                        message.To.Add(strMailTo)
                    End If
                Next
                If lstCC IsNot Nothing Then
                    For Each strMailCC As String In lstCC
                        If strMailCC <> "" Then
                            message.CC.Add(strMailCC)
                        End If
                    Next
                End If

                If lstAttachments IsNot Nothing Then
                    For Each strPathToAttachment As String In lstAttachments
                        ' Attachment paths that do not exist are skipped without notice.
                        Dim bFileExists As Boolean = My.Computer.FileSystem.FileExists(strPathToAttachment)
                        If bFileExists = True Then
                            message.Attachments.Add(New Attachment(strPathToAttachment))
                        End If
                    Next
                End If

                Dim smtpClient As New SmtpClient
                Try
                    smtpClient.Host = strSMTPHost

                    smtpClient.Send(message)
                Finally
                    ' Disposing the message also releases the open attachment files, so this runs
                    ' even when sending fails.
                    smtpClient.Dispose()
                    message.Dispose()
                End Try
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                Throw
            End Try
        End If



    End Sub
End Class

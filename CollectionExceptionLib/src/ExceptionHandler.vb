Imports System.Windows.Forms
Imports CollectionApplicationLib.ApplicationCommon
Imports CollectionLogLib.LogError

Public Class ExceptionHandler

  ' Implement handler for unhandled exceptions thrown by main application thread()
  Public Shared Sub Application_ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)

    Try
      ' Logging runs first in its own Try, so a logging failure does not skip the dialog.
      Try
        WriteToErrorLog("Yleinen virhe: " & e.Exception.Message & vbNewLine & e.Exception.ToString)   ' kirjoitus virheitä varten tarkoitetulle lokille.
      Catch ex As Exception
        ' Do nothing
      End Try
      Using fTmp As New fError(e.Exception, "", CollectionApplicationLib.ApplicationCommon.ApplicationVersion)

        fTmp.ShowDialog()
      End Using
    Catch ex As Exception
      ' Do nothing
    End Try
  End Sub

  ' Implement handler for unhandled exceptions thrown by other threads()
  Public Shared Sub AppDomain_ThreadException(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
    Try
      ' With no MainForm set, the exception is logged but not shown.
      ' ExceptionObject is typed Object and need not be an Exception; any other value is only
      ' logged, with no dialog.
      If TypeOf (e.ExceptionObject) Is Exception Then

        WriteToErrorLog("Yleinen virhe: " & CType(e.ExceptionObject, Exception).Message & vbNewLine & CType(e.ExceptionObject, Exception).ToString)   ' kirjoitus virheitä varten tarkoitetulle lokille.

        If MainForm IsNot Nothing Then
          ShowError(CType(e.ExceptionObject, Exception), "Virhe")
        End If

      Else
        WriteToErrorLog("Yleinen virhe: " & Convert.ToString(e.ExceptionObject))   ' kirjoitus virheitä varten tarkoitetulle lokille.
      End If
    Catch ex As Exception
      ' Do nothing
    End Try
  End Sub


  ' For showing exceptions if the main form can't be trusted to show a message.
  Public Shared Sub ShowError(ByVal oException As Exception, ByVal strErrorExplanation As String)
    Try
      ' Passes an empty program version; the three-argument overload includes one.
      Using fTmp As New fError(oException, strErrorExplanation, "")

        fTmp.ShowDialog()
      End Using

    Catch ex As Exception
      ' Do nothing
    End Try
  End Sub

  Public Shared Sub ShowError(ByVal oException As Exception, ByVal strErrorExplanation As String, ByVal strProgramVersion As String)
    Try
      Using fTmp As New fError(oException, strErrorExplanation, strProgramVersion)
        fTmp.ShowDialog()
      End Using
    Catch ex As Exception
      ' Do nothing
    End Try
  End Sub

End Class

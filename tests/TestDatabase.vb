Imports System.Windows.Forms
Imports DatabaseLib

''' <summary>
''' Test helper: logs in to the SQL Server stand-in (started by .ci/run on 127.0.0.1,1433) through the
''' program's DatabaseController, answering its message boxes the way a user would.
''' </summary>
Public Module TestDatabase
    Public ReadOnly Server As String = If(Environment.GetEnvironmentVariable("TEST_SQLSERVER"), "127.0.0.1,1433")
    Public Const User As String = "sa"
    Public Const Password As String = "Sa-Stub-2024"
    Private m_strSharedDatabase As String
    ''' <summary>The texts of the message boxes answered so far.</summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Runs the action and presses the given button on every message box it opens.</summary>
    Public Function AnswerMessageBoxes(Of T)(ByVal oAction As Func(Of T), Optional ByVal eAnswer As DialogResult = DialogResult.Yes) As T
        Dim lstAnswered As New HashSet(Of Form)
        Using oTimer As New Timer With {.Interval = 50}
            AddHandler oTimer.Tick,
                Sub()
                    For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList
                        If oForm.GetType.Name.Contains("MessageBox") AndAlso oForm.Visible AndAlso Not lstAnswered.Contains(oForm) Then
                            ' The asked button, else the first; none yet while the box is still being built.
                            Dim lstButtons = oForm.Controls.OfType(Of Button)().Where(Function(b) b.Visible AndAlso b.Text <> "").ToList
                            Dim oButton = If(lstButtons.FirstOrDefault(Function(b) b.DialogResult = eAnswer OrElse b.Text = eAnswer.ToString), lstButtons.FirstOrDefault)
                            If oButton Is Nothing Then Continue For
                            lstAnswered.Add(oForm)
                            Messages.Add(CStr(oForm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oForm)))
                            If oButton IsNot Nothing Then oButton.PerformClick()
                        End If
                    Next
                End Sub
            oTimer.Start()
            Return oAction()
        End Using
    End Function

    ''' <summary>The form's control of that name, searched through its child controls.</summary>
    Public Function FindControl(Of T As Control)(ByVal oForm As Control, ByVal strName As String) As T
        Return CType(oForm.Controls.Find(strName, True).First, T)
    End Function

    ''' <summary>Logs in to a database of the given name, creating it when missing.</summary>
    Public Function Login(ByVal strDatabase As String) As Boolean
        Return AnswerMessageBoxes(Function() DatabaseController.LoginToDatabase(Server, strDatabase, User, Password))
    End Function

    ''' <summary>Logs in to the database the tests share, made once per run, and returns a new context on it.</summary>
    Public Function SharedContext() As DatabaseDataContext
        If m_strSharedDatabase Is Nothing Then
            m_strSharedDatabase = "tests_" & Now.ToString("HHmmssfff")
            Login(m_strSharedDatabase)
        ElseIf CommonLib.Common.LoginDatabase <> m_strSharedDatabase Then
            Login(m_strSharedDatabase)
        End If
        Return DatabaseDataContext.GetDatacontext("")
    End Function
End Module

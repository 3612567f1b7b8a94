Imports System.Runtime.InteropServices
Imports CommonLib
Imports DatabaseLib
Imports Xunit

''' <summary>The program's start: Perhonen.exe run as a user starts it, on the test's X display.</summary>
Public Class StartTests

    ''' <summary>Finds, closes and clicks the program's windows through the X server, as a user would.</summary>
    Private NotInheritable Class X11
        Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
        Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (ByVal display As IntPtr) As IntPtr
        Private Declare Function XQueryTree Lib "libX11.so.6" (ByVal display As IntPtr, ByVal w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef count As Integer) As Integer
        Private Declare Function XFetchName Lib "libX11.so.6" (ByVal display As IntPtr, ByVal w As IntPtr, ByRef name As IntPtr) As Integer
        Private Declare Function XInternAtom Lib "libX11.so.6" (ByVal display As IntPtr, ByVal name As String, ByVal onlyIfExists As Boolean) As IntPtr
        Private Declare Function XSendEvent Lib "libX11.so.6" (ByVal display As IntPtr, ByVal w As IntPtr, ByVal propagate As Boolean, ByVal mask As IntPtr, ByVal ev() As Long) As Integer
        Private Declare Function XFlush Lib "libX11.so.6" (ByVal display As IntPtr) As Integer
        Private Declare Function XFree Lib "libX11.so.6" (ByVal data As IntPtr) As Integer
        Private Declare Function XTranslateCoordinates Lib "libX11.so.6" (ByVal display As IntPtr, ByVal w As IntPtr, ByVal dest As IntPtr, ByVal x As Integer, ByVal y As Integer, ByRef destX As Integer, ByRef destY As Integer, ByRef child As IntPtr) As Integer
        Private Declare Function XTestFakeMotionEvent Lib "libXtst.so.6" (ByVal display As IntPtr, ByVal screen As Integer, ByVal x As Integer, ByVal y As Integer, ByVal delay As IntPtr) As Integer
        Private Declare Function XTestFakeButtonEvent Lib "libXtst.so.6" (ByVal display As IntPtr, ByVal button As Integer, ByVal press As Boolean, ByVal delay As IntPtr) As Integer

        ''' <summary>
        ''' One display connection is opened when the class is first used and is shared by every
        ''' call below; a zero name makes Xlib use the display named by the DISPLAY environment
        ''' variable.
        ''' </summary>
        Private Shared ReadOnly m_pDisplay As IntPtr = XOpenDisplay(IntPtr.Zero)

        ''' <summary>The first window whose name starts with the text, waited for up to 60 seconds.</summary>
        Public Shared Function WaitForWindow(ByVal strNameStart As String) As IntPtr
            ' The whole window tree is searched again on each pass, every 200 ms, because the
            ' window may be mapped only after the program has been starting for a while.
            Dim dtUntil As Date = Now.AddSeconds(60)
            Do
                Dim w As IntPtr = Find(XDefaultRootWindow(m_pDisplay), strNameStart)
                If w <> IntPtr.Zero Then Return w
                Threading.Thread.Sleep(200)
            Loop While Now < dtUntil
            Throw New TimeoutException("No window " & strNameStart)
        End Function

        ''' <summary>
        ''' Depth-first search: a window's own name is checked before its children, so a matching
        ''' parent is returned ahead of any matching descendant.
        ''' </summary>
        Private Shared Function Find(ByVal w As IntPtr, ByVal strNameStart As String) As IntPtr
            Dim pName As IntPtr
            ' XFetchName returns nonzero and allocates the name only when the window has one, so
            ' windows without a name just fall through to their children.
            If XFetchName(m_pDisplay, w, pName) <> 0 AndAlso pName <> IntPtr.Zero Then
                Dim strName As String = Marshal.PtrToStringAnsi(pName)
                ' The name is copied into a managed string first, so the Xlib buffer can be freed
                ' before the comparison.
                XFree(pName)
                If strName.StartsWith(strNameStart) Then Return w
            End If
            Dim pRoot, pParent, pChildren As IntPtr, iCount As Integer
            ' A failed query or a window without children ends this branch of the search.
            If XQueryTree(m_pDisplay, w, pRoot, pParent, pChildren, iCount) = 0 OrElse iCount = 0 Then Return IntPtr.Zero
            Try
                For i As Integer = 0 To iCount - 1
                    ' The child list is an array of window IDs, each the size of a pointer. On a
                    ' 64-bit process, child 2 is read at byte offset 16.
                    Dim oFound As IntPtr = Find(Marshal.ReadIntPtr(pChildren, i * IntPtr.Size), strNameStart)
                    If oFound <> IntPtr.Zero Then Return oFound
                Next
            Finally
                ' This runs even when the loop returns a match early, so the child list is freed
                ' on every path.
                XFree(pChildren)
            End Try
            Return IntPtr.Zero
        End Function

        ''' <summary>Asks the window to close, as the close button of a window manager does.</summary>
        Public Shared Sub Close(ByVal w As IntPtr)
            ' XClientMessageEvent: type 33, window, message_type WM_PROTOCOLS, format 32, data WM_DELETE_WINDOW.
            Dim ev(23) As Long
            ' With 8-byte longs, slot 4 is the window field, after type, serial, send_event and
            ' display. Slots 5, 6 and 7 are message_type, format and the first data long, which
            ' carries the WM_DELETE_WINDOW atom.
            ev(0) = 33 : ev(4) = w.ToInt64 : ev(5) = XInternAtom(m_pDisplay, "WM_PROTOCOLS", False).ToInt64
            ev(6) = 32 : ev(7) = XInternAtom(m_pDisplay, "WM_DELETE_WINDOW", False).ToInt64
            ' An empty event mask delivers the message to the client that created the window,
            ' which is the program under test.
            XSendEvent(m_pDisplay, w, False, IntPtr.Zero, ev)
            ' Xlib buffers requests, so the flush makes the message leave now rather than on some
            ' later call.
            XFlush(m_pDisplay)
        End Sub

        ''' <summary>Moves the pointer into the window and clicks the left mouse button there.</summary>
        Public Shared Sub Click(ByVal w As IntPtr)
            Dim x, y As Integer, pChild As IntPtr
            ' XTest moves the pointer in screen coordinates, so the point 5,5 inside the window is
            ' translated to the root window. A window at 100,200 gives 105,205.
            XTranslateCoordinates(m_pDisplay, w, XDefaultRootWindow(m_pDisplay), 5, 5, x, y, pChild)
            ' Screen -1 means the screen the pointer is on now, and a zero delay sends the event
            ' at once.
            XTestFakeMotionEvent(m_pDisplay, -1, x, y, 0)
            ' A press followed by a release of button 1 makes one left click.
            XTestFakeButtonEvent(m_pDisplay, 1, True, 0)
            XTestFakeButtonEvent(m_pDisplay, 1, False, 0)
            XFlush(m_pDisplay)
        End Sub
    End Class

    ''' <summary>Starts the program, as built beside its own files, with the given command-line switches.</summary>
    Private Shared Function StartProgram(ByVal strArguments As String) As Process
        ' The path climbs three directories from the test's own folder to reach the program's
        ' Debug build. It is quoted so that spaces in the path survive, and the switches follow
        ' it.
        Dim oStart As New ProcessStartInfo("mono", """" & IO.Path.GetFullPath(IO.Path.Combine(Common.ApplicationPath(), "..", "..", "..", "Perhonen", "src", "bin", "Debug", "Perhonen.exe")) & """ " & strArguments) With {.UseShellExecute = False}
        Return Process.Start(oStart)
    End Function

    ''' <summary>
    ''' The dialogs are answered in the order the program shows them: the registration window first,
    ''' then the optional Yes confirmation, then the main window. Exit code 0 is required.
    ''' </summary>
    Private Shared Sub DeclineRegistrationAndCloseMainWindow(ByVal oProcess As Process, ByVal strMainWindowTitle As String, Optional ByVal bAnswerCreateDatabase As Boolean = False)
        Try
            X11.Close(X11.WaitForWindow("Ohjelman rekister"))
            If bAnswerCreateDatabase Then X11.Click(X11.WaitForWindow("Yes"))
            X11.Close(X11.WaitForWindow(strMainWindowTitle))
            ' Waits up to 60 seconds for the program to exit after its main window is closed.
            Assert.True(oProcess.WaitForExit(60000))
            Assert.Equal(0, oProcess.ExitCode)
        Finally
            ' Runs even when an assertion or a window timeout fails, so a failed test doesn't
            ' leave the program running.
            If Not oProcess.HasExited Then oProcess.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub TheProgramStartsOnANewDatabaseAndAgainOnItInTheSecondProgramsMode()
        ' The time down to milliseconds names a new database on each run, for example 14:03:07.123
        ' gives start_140307123.
        Dim strDatabase As String = "start_" & Now.ToString("HHmmssfff")
        Dim strLogin As String = "/SERVER:" & TestDatabase.Server & " /DB:" & strDatabase & " /USER:" & TestDatabase.User & " /PASSWORD:" & TestDatabase.Password

        ' The database doesn't exist yet, so the Yes prompt is expected and clicked. The expected
        ' main window title is built from the server and database names.
        DeclineRegistrationAndCloseMainWindow(StartProgram(strLogin), "Solveza - " & TestDatabase.Server & " - " & strDatabase, True)
        ' Logs in to the database the program just created and checks the version stored for its
        ' default company.
        Assert.True(TestDatabase.Login(strDatabase))
        Assert.Equal(252, Company.GetDefaultCompany(DatabaseDataContext.GetDatacontext("")).CompanyDatabaseVersion)

        ' The second start reuses the now existing database, so no Yes prompt is answered, and the
        ' mode switch must change the window title's prefix.
        DeclineRegistrationAndCloseMainWindow(StartProgram(strLogin & " /MODE:Selvevo"), "Selvevo - " & TestDatabase.Server & " - " & strDatabase)
    End Sub

    <Fact>
    Public Sub ProgramModeIsPaidOnlyForAStoredKeyThatHasNotExpired()
        ' An empty key with an expiry date still in the future must give Free.
        ActivationManager.ProductKey = ""
        ActivationManager.ExpirationDate = Now.AddDays(1).ToString("yyyy-MM-dd")
        Assert.Equal(Common.eProgramMode.Free, Perhonen.Main.LicensedProgramMode())
        ' A key together with a future date is the only combination here that gives Paid.
        ActivationManager.ProductKey = "ABCD-1234"
        Assert.Equal(Common.eProgramMode.Paid, Perhonen.Main.LicensedProgramMode())
        ' An expiry date in the past gives Free, even though a key is stored.
        ActivationManager.ExpirationDate = Now.AddDays(-1).ToString("yyyy-MM-dd")
        Assert.Equal(Common.eProgramMode.Free, Perhonen.Main.LicensedProgramMode())
        ' Clears the stored values so that later tests don't start with this key and date.
        ActivationManager.ProductKey = ""
        ActivationManager.ExpirationDate = ""
    End Sub

    <Fact>
    Public Sub TheMainWindowsButtonsOpenTheirForms()
        TestDatabase.SharedContext()
        Dim lstErrors As New List(Of Exception)
        ' Exceptions raised through Application.ThreadException are collected here and checked
        ' after all buttons have been tried.
        AddHandler Windows.Forms.Application.ThreadException, Sub(s, e) lstErrors.Add(e.Exception)
        Dim oMain As New Perhonen.fSolvezaMain
        oMain.Show()
        Dim htForms As New Dictionary(Of String, Type) From {
            {"btnCustomers", GetType(Perhonen.fCustomer)}, {"btnMembers", GetType(Selvevo.fMember)},
            {"btnProducts", GetType(Perhonen.fProduct)}, {"btnSalesOrders", GetType(Selvevo.fSalesOrder)},
            {"btnInvoices", GetType(Perhonen.fInvoice)}, {"btnContracts", GetType(Perhonen.fContracts)},
            {"btnMemberInvoicing", GetType(Perhonen.fMemberInvoicing)}}
        For Each oButton In htForms
            TestDatabase.FindControl(Of Windows.Forms.Button)(oMain, oButton.Key).PerformClick()
            ' Each form is closed before the next click, so the last open form is the one that
            ' this button just opened.
            Dim oForm As Windows.Forms.Form = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).Last
            Assert.IsType(oButton.Value, oForm)
            oForm.Close()
        Next
        oMain.Close()
        Assert.Empty(lstErrors)
    End Sub
End Class

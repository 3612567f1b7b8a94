Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Test helpers: working the program's forms as a user does, and answering the modal dialogs they
''' open (a timer acts on a dialog once it is shown, while the action waits in its modal loop).
''' </summary>
Public Module TestForms

    Public Function AllControls(ByVal oParent As Control) As IEnumerable(Of Control)
        Return oParent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Public Function AllItems(ByVal colItems As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
        Return colItems.Cast(Of ToolStripItem).SelectMany(Function(i) {i}.Concat(If(TypeOf i Is ToolStripDropDownItem, AllItems(CType(i, ToolStripDropDownItem).DropDownItems), {})))
    End Function

    ''' <summary>The tool strip button or menu item of that name on the form.</summary>
    Public Function ToolItem(ByVal oForm As Control, ByVal strName As String) As ToolStripItem
        Return AllControls(oForm).OfType(Of ToolStrip).SelectMany(Function(t) AllItems(t.Items)).First(Function(i) i.Name = strName)
    End Function

    ''' <summary>Clicks a button, toolbar button or menu item as a user does, the focus moving to a button first.</summary>
    Public Sub Click(ByVal oForm As Control, ByVal strName As String)
        Dim oButton As Button = oForm.Controls.Find(strName, True).OfType(Of Button).FirstOrDefault
        If oButton IsNot Nothing Then
            oButton.Focus()
            oButton.PerformClick()
        Else
            ToolItem(oForm, strName).PerformClick()
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>Types into a field as a user does: the bound value is written when the field is left.</summary>
    Public Sub Type(ByVal oForm As Control, ByVal strName As String, ByVal strText As String)
        Dim oControl As Control = FindControl(Of Control)(oForm, strName)
        oControl.Focus()
        oControl.Text = strText
    End Sub

    ''' <summary>Raises a control's protected event method, as a user's click or key does.</summary>
    Public Sub Raise(ByVal oControl As Control, ByVal strMethod As String, ByVal oArgs As EventArgs)
        oControl.GetType.GetMethod(strMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {oArgs.GetType}, Nothing).Invoke(oControl, {oArgs})
    End Sub

    ''' <summary>
    ''' On a record form (invoice, contract invoice, sales order): the user edits the shown record's date
    ''' and picks a payment term, saves, then adds a new record and saves it.
    ''' </summary>
    Public Sub SetDateAndTermThenSaveANewRecord(ByVal oForm As Form, ByVal dtValue As Date, ByVal iPaymentTermNumber As Integer)
        Click(oForm, "btnEdit")
        Dim dtDate As DateTimePicker = FindControl(Of DateTimePicker)(oForm, "dtInvoiceDate")
        dtDate.Focus()
        dtDate.Value = dtValue
        Dim comTerm As ComboBox = FindControl(Of ComboBox)(oForm, "comPaymentTerm")
        comTerm.SelectedValue = iPaymentTermNumber
        Raise(comTerm, "OnSelectionChangeCommitted", EventArgs.Empty)
        Click(oForm, "btnSave")
        Click(oForm, "btnNew")
        Click(oForm, "btnSave")
    End Sub

    ''' <summary>Picks the file in Mono's file dialog, as a user types its name and presses Open or Save.</summary>
    Public Sub ChooseFile(ByVal oDialogForm As Form, ByVal strPath As String)
        Dim eFlags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim oDialog As Object = oDialogForm.GetType.GetField("owner", eFlags).GetValue(oDialogForm)
        CType(GetType(FileDialog).GetField("fileNameComboBox", eFlags).GetValue(oDialog), ComboBox).Text = strPath
        CType(GetType(FileDialog).GetField("openSaveButton", eFlags).GetValue(oDialog), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Runs the action; the first modal form that it shows and that fits is handed to oAnswer, once it
    ''' is topmost and shown (its Load has ended). A failure there closes the form and is thrown when
    ''' the action returns.
    ''' </summary>
    Public Sub OnForm(ByVal oFits As Func(Of Form, Boolean), ByVal oAnswer As Action(Of Form), ByVal oAction As Action)
        Dim oAnswered As Form = Nothing
        Dim oError As Exception = Nothing
        Using oTimer As New Timer With {.Interval = 50}
            AddHandler oTimer.Tick,
                Sub()
                    Dim oDialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso f.Modal)
                    If oAnswered Is Nothing AndAlso oDialog IsNot Nothing AndAlso CBool(GetType(Form).GetField("shown_raised", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oDialog)) AndAlso oFits(oDialog) Then
                        oAnswered = oDialog
                        Try
                            oAnswer(oDialog)
                        Catch ex As Exception
                            oError = ex
                            oDialog.Close()
                        End Try
                    End If
                End Sub
            oTimer.Start()
            oAction()
        End Using
        If oError IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(oError).Throw()
        Assert.True(oAnswered IsNot Nothing, "The dialog was not shown")
    End Sub

    ''' <summary>Runs the action; the first dialog of type T that it shows is handed to oAnswer (T = Form: an InputBox).</summary>
    Public Sub OnDialog(Of T As Form)(ByVal oAnswer As Action(Of T), ByVal oAction As Action)
        OnForm(Function(f) TypeOf f Is T AndAlso (GetType(T) IsNot GetType(Form) OrElse f.GetType Is GetType(Form)), Sub(f) oAnswer(CType(f, T)), oAction)
    End Sub

    ''' <summary>
    ''' Runs the action and returns what it handed to the viewer: tests/run.sh puts on PATH an xdg-open
    ''' that only writes its argument to $HOME/opened. Nothing when the action opened nothing.
    ''' </summary>
    Public Function OpenedBy(ByVal oAction As Action) As String
        Dim strLog As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "opened")
        Dim oLines As Func(Of String()) = Function() If(IO.File.Exists(strLog), IO.File.ReadAllLines(strLog), New String() {})
        Dim iBefore As Integer = oLines().Length
        oAction()
        Dim swElapsed As Stopwatch = Stopwatch.StartNew
        While oLines().Length = iBefore AndAlso swElapsed.Elapsed.TotalSeconds < 10
            Threading.Thread.Sleep(50)
        End While
        Return oLines().Skip(iBefore).SingleOrDefault
    End Function

    ''' <summary>Answers the file dialog that the action opens with the file.</summary>
    Public Sub AnswerFileDialog(ByVal strFile As String, ByVal oAction As Action)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        OnForm(Function(f) f.GetType.Name = "DialogForm" AndAlso TypeOf f.GetType.GetField("owner", flags).GetValue(f) Is FileDialog,
               Sub(f) ChooseFile(f, strFile), oAction)
    End Sub

    ''' <summary>Answers the InputBox that the action opens with the text.</summary>
    Public Sub AnswerInputBox(ByVal strAnswer As String, ByVal oAction As Action)
        OnDialog(Of Form)(Sub(f)
                              f.Controls.OfType(Of TextBox).Single.Text = strAnswer
                              CType(f.AcceptButton, Button).PerformClick()
                          End Sub, oAction)
    End Sub

    ''' <summary>What to do on a dialog of that type once it is shown.</summary>
    Public Class DialogStep
        Public FormType As System.Type
        Public Act As Action(Of Form)
    End Class

    Public Function OnDialog(Of T As Form)(ByVal oAct As Action(Of T)) As DialogStep
        Return New DialogStep With {.FormType = GetType(T), .Act = Sub(f) oAct(CType(f, T))}
    End Function

    Public Function OnFileDialog(ByVal strPath As String) As DialogStep
        Return New DialogStep With {.FormType = GetType(CommonDialog).GetNestedType("DialogForm", Reflection.BindingFlags.NonPublic), .Act = Sub(f) ChooseFile(f, strPath)}
    End Function

    ''' <summary>
    ''' Runs the action; each step acts, in turn, on its dialog once shown; message boxes are answered
    ''' Yes/OK. Dialogs still open after 20 seconds are closed, and the test fails.
    ''' </summary>
    Public Sub WithDialogs(ByVal oAction As Action, ByVal ParamArray aSteps() As DialogStep)
        Dim qSteps As New Queue(Of DialogStep)(aSteps)
        Dim swElapsed As Stopwatch = Stopwatch.StartNew
        Dim bTimedOut As Boolean = False
        Using oTimer As New Timer With {.Interval = 50}
            AddHandler oTimer.Tick,
                Sub()
                    If swElapsed.Elapsed.TotalSeconds > 20 Then
                        bTimedOut = True
                        Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList.ForEach(Sub(f) f.Close())
                    End If
                    If qSteps.Count = 0 Then Return
                    Dim oForm As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) qSteps.Peek.FormType.IsInstanceOfType(f) AndAlso f.Modal AndAlso f.Visible)
                    If oForm Is Nothing Then Return
                    Dim oStep As DialogStep = qSteps.Dequeue
                    ' Posted, so that a dialog the step opens runs its own loop outside this tick.
                    oForm.BeginInvoke(Sub() oStep.Act(oForm))
                End Sub
            oTimer.Start()
            TestDatabase.AnswerMessageBoxes(Function()
                                                oAction()
                                                Return True
                                            End Function)
        End Using
        Assert.False(bTimedOut, "Dialogs were left open; messages: " & String.Join(" | ", TestDatabase.Messages))
        Assert.True(qSteps.Count = 0, "Not shown: " & String.Join(", ", qSteps.Select(Function(d) d.FormType.Name)) & "; messages: " & String.Join(" | ", TestDatabase.Messages))
    End Sub

    ''' <summary>The text of the PDF's streams, inflated.</summary>
    Public Function PdfText(strFile As String) As String
        Dim abFile As Byte() = IO.File.ReadAllBytes(strFile)
        Dim oLatin1 As System.Text.Encoding = System.Text.Encoding.GetEncoding(28591)
        Dim strFile8 As String = oLatin1.GetString(abFile)
        Dim oText As New System.Text.StringBuilder(strFile8)
        Dim i As Integer = strFile8.IndexOf("stream" & vbLf)
        While i >= 0
            Dim iEnd As Integer = strFile8.IndexOf("endstream", i)
            Try
                Using oReader As New IO.StreamReader(New IO.Compression.DeflateStream(New IO.MemoryStream(abFile, i + 9, iEnd - i - 9), IO.Compression.CompressionMode.Decompress), oLatin1)
                    oText.Append(oReader.ReadToEnd)
                End Using
            Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is IO.InvalidDataException
            End Try
            i = strFile8.IndexOf("stream" & vbLf, iEnd + 9)
        End While
        Return oText.ToString
    End Function
End Module

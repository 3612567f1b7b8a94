' Gives application forms one shared base that remembers window placement and tagged control
' values in a per-form XML file, applies distributor branding and translation, and turns Ctrl key
' chords into events. Settings are read on Load and written on FormClosing. The writer puts every
' saved control directly under the form's element, whatever its nesting, so the reader can find it
' with the path /Root/FormName/ControlName. Data-binding helpers keep the binding sources in a
' cache, so that later code can refresh what the controls show.
Imports System.Data.Linq
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath

Imports BaseLinqLib.Database
Imports CommonLib
Imports ControlLib.cDataBinding
Imports TranslationLib

''' <summary>
''' Base form that other forms inherit from. Subclasses opt into persistence per control by putting
''' markers in the control's Tag and override BindData to load their data.
''' </summary>
Public Class fBaseForm

    Public Sub New()

        ' Tämä kutsu on pakollinen Windows Forms -suunnittelijaa varten.
        InitializeComponent()

        ' Lisää kaikki initialisoinnit InitializeComponent()-kutsun jälkeen.

    End Sub

    ''' <summary>
    ''' Subclasses raise this through OnChildFormUpdated. The base form never raises it itself.
    ''' </summary>
    Public Event ChildFormUpdated()

    Protected Overridable Sub OnChildFormUpdated()
        RaiseEvent ChildFormUpdated()
    End Sub

    Private m_oDialogParentForm As Form
    ''' <summary>
    ''' Only stored here; nothing in this class reads it.
    ''' </summary>
    Public Property DialogParentForm As Form
        Get
            Return m_oDialogParentForm
        End Get
        Set(value As Form)
            m_oDialogParentForm = value
        End Set
    End Property

    Private m_oDataboundObject As Object

    ''' <summary>
    ''' Holds the last object passed to DatabindControls, so callers can get back the object the
    ''' form is bound to.
    ''' </summary>
    Public Property DataboundObject As Object
        Get
            Return m_oDataboundObject
        End Get
        Set(value As Object)
            m_oDataboundObject = value
        End Set
    End Property

    Private m_htFormBindingSourceCache As New Hashtable
    ''' <summary>
    ''' Keyed store of binding sources that cDataBinding.DatabindControls fills. UpdateDataBindings
    ''' walks it later, and it can be replaced to share sources between forms.
    ''' </summary>
    Public Property FormBindingSourceCache As Hashtable
        Get
            Return m_htFormBindingSourceCache
        End Get
        Set(value As Hashtable)
            m_htFormBindingSourceCache = value
        End Set
    End Property

    ''' <summary>
    ''' Lower-cased and overridable, so a subclass can change which settings file it uses. The XML
    ''' elements inside the file still use the unmodified Name.
    ''' </summary>
    Public Overridable ReadOnly Property FormName As String
        Get
            Return Name.ToLower
        End Get
    End Property

    Public ReadOnly Property FormSettingsXmlFilename As String
        Get
            ' For example, Lasku.exe with form fMain gives "Lasku.exe_fmain.xml" in the folder
            ' returned by GetSolvezaFolder.
            Return Common.GetSolvezaFolder() & Path.GetFileName(Application.ExecutablePath) & "_" & FormName & ".xml"
        End Get
    End Property

    ''' <summary>
    ''' Only sizable windows get their saved position and size back. Fixed-border forms still write
    ''' these attributes on close, but they are ignored when the form loads.
    ''' </summary>
    Public ReadOnly Property RememberSizeAndPlace As Boolean
        Get
            Return FormBorderStyle = FormBorderStyle.Sizable
        End Get
    End Property

    Private Sub fBaseForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The busy cursor is set back to default in the Shown handler. Refresh lets it paint
        ' before the settings file is read.
        Cursor = Cursors.AppStarting
        Refresh()

        ' Luo asetusten oletusarvot
        _LoadFormDefaultValues()

        ' Branding runs after the saved settings are applied. Because of that, the title prefix is
        ' added to whatever text the form has by then.
        CustomiseForm(Me)

    End Sub

    ''' <summary>
    ''' Sets the icon, and for one distributor prefixes the title, from Common.Distributor. For any
    ''' distributor other than the default, it passes every MenuStrip found at any depth to
    ''' CustomiseMenuStrip.
    ''' </summary>
    Public Shared Sub CustomiseForm(ByRef oForm As Form)

        Select Case Common.Distributor
            Case Common.eDistributor.SolveZa
                oForm.Icon = My.Resources.perhonen
            Case Common.eDistributor.Raltavo
                oForm.Icon = My.Resources.Raltavo
                oForm.Text = "Raltavo - Helppo Lasku - " & oForm.Text
        End Select

        Select Case Common.Distributor
            Case Common.eDistributor.SolveZa
                ' Do nothing
            Case Else
                ' GetRecursiveControls is used so that menu strips nested inside panels or
                ' containers are found as well, not just the form's direct children.
                For Each mnuStrip As MenuStrip In (From oControl As Control In GetRecursiveControls(oForm.Controls)
                                      Select oControl
                                      Where TypeOf oControl Is MenuStrip).ToList

                    CustomiseMenuStrip(mnuStrip)

                Next

        End Select

    End Sub

    ''' <summary>
    ''' Acts only for the branded distributor. It puts the branded icon on the program menu and
    ''' hides the website entry under Help. Any item that is missing is skipped without error.
    ''' </summary>
    Public Shared Sub CustomiseMenuStrip(ByRef oFormMenuStrip As MenuStrip)

        Select Case Common.Distributor
            Case Common.eDistributor.SolveZa
                ' Do nothing
            Case Common.eDistributor.Raltavo

                If oFormMenuStrip IsNot Nothing Then

                    Dim mnuHelp As ToolStripMenuItem

                    Dim oProgramMenu = oFormMenuStrip.Items("mnuProgram")
                    If oProgramMenu IsNot Nothing Then
                        oProgramMenu.Image = My.Resources.Raltavo.ToBitmap
                    End If

                    mnuHelp = oFormMenuStrip.Items("mnuHelp")

                    If mnuHelp IsNot Nothing Then

                        Dim mnu = mnuHelp.DropDownItems("mnuWwwSolveza")

                        If mnu IsNot Nothing Then

                            mnu.Visible = False

                        End If

                    End If
                End If

            Case Else
                ' Do nothing
        End Select

    End Sub

    Private Sub fBaseForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Tallenna asetukset
        _SaveFormDefaultValues()

    End Sub

    ''' <summary>
    ''' A dialog shown with ShowDialog is left undisposed when it closes, as is a message box. Mono's
    ''' finalizer then parts it from its owner and lays out the owner on the finalizer's own thread,
    ''' where the owner's fonts may already be freed; so a closing dialog is parted from it here.
    ''' </summary>
    Private Sub fBaseForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        If Modal Then Owner = Nothing

    End Sub

    ''' <summary>
    ''' Mono enables the form again as a message box that it owns closes; the box is let go then.
    ''' </summary>
    Private Sub fBaseForm_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged

        If Enabled Then
            For Each oOwnedForm As Form In OwnedForms.Where(Function(f) f.Modal)
                RemoveOwnedForm(oOwnedForm)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Hook for subclasses to fill the form from a database object; the base form does nothing
    ''' here.
    ''' </summary>
    Public Overridable Sub BindData(Optional oDatabaseObject As Object = Nothing)

    End Sub

    ''' <summary>
    ''' Nothing happens when the settings file is missing or empty. In that case controls are also
    ''' not translated, because translation only runs along the _LoadControlsDefaultValues path.
    ''' </summary>
    Private Sub _LoadFormDefaultValues()

        Try

            Dim strXmlFilename As String = FormSettingsXmlFilename
            Dim oFileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(strXmlFilename)

            ' AndAlso makes sure Length is read only after the file is known to exist.
            If File.Exists(strXmlFilename) AndAlso oFileInfo.Length > 0 Then

                ' Lukee lomakkeen viime kerralla tallentamat ominaisuudet

                Dim oXmlDoc As XmlDocument = New XmlDocument
                oXmlDoc.Load(strXmlFilename)

                ' Matches elements by the form's Name anywhere in the document. The attributes are
                ' then applied in whatever order they appear.
                Dim oFormNodeList As XmlNodeList = oXmlDoc.GetElementsByTagName(Me.Name)

                For Each oFormNode As XmlNode In oFormNodeList

                    Dim oAttributes As XmlAttributeCollection = oFormNode.Attributes

                    For Each oAttribute As XmlAttribute In oAttributes

                        Select Case oAttribute.Name
                            Case "Top"
                                ' Position and size attributes are applied only when
                                ' RememberSizeAndPlace is true; other attribute names are ignored.
                                If RememberSizeAndPlace Then Me.Top = Conversions.ConvInt(oAttribute.Value, 0)
                            Case "Left"
                                If RememberSizeAndPlace Then Me.Left = Conversions.ConvInt(oAttribute.Value, 0)
                            Case "Width"
                                If RememberSizeAndPlace Then Me.Width = Conversions.ConvInt(oAttribute.Value, 0)
                            Case "Height"
                                If RememberSizeAndPlace Then Me.Height = Conversions.ConvInt(oAttribute.Value, 0)
                        End Select

                    Next

                Next

                ' The window is clamped to the primary screen's working area, for example a saved
                ' Top of -50 with an area top of 0 becomes 0, and a Width of 3000 on an area 1920
                ' wide becomes 1920. The right and bottom edges are not checked.
                If Me.Top < Screen.PrimaryScreen.WorkingArea.Top Then Me.Top = Screen.PrimaryScreen.WorkingArea.Top
                If Me.Left < Screen.PrimaryScreen.WorkingArea.Left Then Me.Left = Screen.PrimaryScreen.WorkingArea.Left
                If Me.Width > Screen.PrimaryScreen.WorkingArea.Width Then Me.Width = Screen.PrimaryScreen.WorkingArea.Width
                If Me.Height > Screen.PrimaryScreen.WorkingArea.Height Then Me.Height = Screen.PrimaryScreen.WorkingArea.Height

                If Me.Controls IsNot Nothing Then _LoadControlsDefaultValues(Me, strXmlFilename)

            End If

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Opens the same file again as an XPathDocument for the control values, then loads the whole
    ''' control tree and translates the form and its direct children.
    ''' </summary>
    Private Sub _LoadControlsDefaultValues(ByVal oControlObject As Control, ByVal strXmlFilename As String)

        Dim oXPathDocument As New XPathDocument(strXmlFilename)
        Dim oXPathNavigator As XPathNavigator = oXPathDocument.CreateNavigator

        _LoadValue(oControlObject, oXPathNavigator)

        TranslationLib.cLanguage.TranslateControl(Me)

        For Each oCtrl As Control In oControlObject.Controls

            _LoadValue(oCtrl, oXPathNavigator)

            'Kääntää kontrollin jos kielet ovat käytössä
            TranslationLib.cLanguage.TranslateControl(oCtrl)

        Next


    End Sub

    ''' <summary>
    ''' Walks the control tree depth first. Each control whose Tag contains "#SAVE#" is restored
    ''' from /Root/FormName/ControlName; every control is translated, whether it is saved or not.
    ''' </summary>
    Private Sub _LoadValue(oControlObject As Control, ByRef oXPathNavigator As XPathNavigator)

        Dim xPath As String
        Dim oXpathIterator As XPathNodeIterator

        For Each oCtrl As Control In oControlObject.Controls

            ' The Tag must contain "#SAVE#" itself. A Tag holding only "#SAVEITEMS#" does not
            ' match, so combo-box modes need both markers, for example "#SAVE##SAVEITEMS#".
            If oCtrl.Tag IsNot Nothing AndAlso InStr(oCtrl.Tag.ToString, "#SAVE#") > 0 Then

                ' The path has no nesting level for containers because _SaveValue closes each
                ' control's element before it writes the control's children.
                xPath = "/Root/" & Me.Name & "/" & oCtrl.Name
                oXpathIterator = oXPathNavigator.Select(xPath)

                Select Case True
                    Case TypeOf oCtrl Is TextBox
                        If oXpathIterator.MoveNext Then
                            CType(oCtrl, TextBox).Text = oXpathIterator.Current.Value
                        End If
                    Case TypeOf oCtrl Is ComboBox
                        If oXpathIterator.MoveNext Then
                            Dim oComboBox As ComboBox = CType(oCtrl, ComboBox)
                            If InStr(oCtrl.Tag.ToString, "#SAVEITEMS#") > 0 Then
                                ' Descendants come in document order: first the Items element,
                                ' then each Item element followed by its text node.
                                Dim oXPathItemsIterator = oXpathIterator.Current.SelectDescendants(XPathNodeType.All, False)
                                If oXPathItemsIterator.MoveNext AndAlso oXPathItemsIterator.Current.Name = "Items" Then
                                    oXPathItemsIterator.MoveNext()
                                    Do
                                        ' Each Item element and its text node give the same Value.
                                        ' Contains stops every entry from being added twice and
                                        ' also skips entries that are already in the list.
                                        If Not oComboBox.Items.Contains(oXPathItemsIterator.Current.Value) Then
                                            oComboBox.Items.Add(oXPathItemsIterator.Current.Value)
                                        End If
                                    Loop While oXPathItemsIterator.MoveNext
                                End If
                                ' Selects the first, most recently used entry so that the
                                ' remembered text appears in the box.
                                Try
                                    If oComboBox.Items.Count > 0 Then
                                        oComboBox.SelectedIndex = 0
                                    End If
                                Catch ex As Exception

                                End Try
                            ElseIf InStr(oCtrl.Tag.ToString, "#SAVEVALUE#") > 0 Then
                                ' The value cannot be applied until the combo box has its data
                                ' source. It is kept here, and RestoreComboboxSavedValues applies
                                ' it after binding.
                                _ComboBoxValues(oComboBox) = oXpathIterator.Current.Value
                            Else
                                oComboBox.Text = oXpathIterator.Current.Value
                            End If
                        End If
                    Case TypeOf oCtrl Is RadioButton
                        If oXpathIterator.MoveNext Then
                            ' The values were written as "true" or "false" by WriteValue, and VB's
                            ' Boolean conversion accepts these.
                            CType(oCtrl, RadioButton).Checked = CType(oXpathIterator.Current.Value, Boolean)
                        End If
                    Case TypeOf oCtrl Is CheckBox
                        If oXpathIterator.MoveNext Then
                            CType(oCtrl, CheckBox).Checked = CType(oXpathIterator.Current.Value, Boolean)
                        End If
                    Case TypeOf oCtrl Is DateTimePicker
                        If oXpathIterator.MoveNext Then
                            CType(oCtrl, DateTimePicker).Value = CType(oXpathIterator.Current.Value, Date)
                        End If
                End Select


            End If

            'Kääntää kontrollin jos kielet ovat käytössä
            TranslationLib.cLanguage.TranslateControl(oCtrl)

            If oCtrl.HasChildren = True Then
                'täytetään myös kontrollin lapsikontrollit
                _LoadValue(oCtrl, oXPathNavigator)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Maps a ComboBox to the SelectedValue text read from the settings file. Keys are the control
    ''' instances themselves.
    ''' </summary>
    Public Property _ComboBoxValues As New Hashtable

    ''' <summary>
    ''' Call this after the combo boxes are bound. If an assignment fails, that box is skipped and
    ''' the rest are still restored.
    ''' </summary>
    Public Sub RestoreComboboxSavedValues()

        For Each oItem In _ComboBoxValues.Keys

            Try
                CType(oItem, ComboBox).SelectedValue = _ComboBoxValues(oItem)
            Catch ex As Exception

            End Try

        Next


    End Sub

    ''' <summary>
    ''' Creates the settings folder if it is missing, then rewrites the whole file on every close
    ''' that is not minimized.
    ''' </summary>
    Private Sub _SaveFormDefaultValues()

        Dim strXmlFilename As String = FormSettingsXmlFilename
        ' Tallenna ominaisuudet
        If Not My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.GetParentPath(strXmlFilename)) Then Directory.CreateDirectory(My.Computer.FileSystem.GetParentPath(strXmlFilename))

        ' Tallennamme vain, jos lomake ei ole minimized (MINIMIZED lomakkeen ominaisuuksien TOP ja LEFT ovat asetettu näkymättömän alueen sisälle). Toisin sanoen, kiinnitämme ehdotukset näkyvään ikkunaan

        If Me.WindowState <> FormWindowState.Minimized Then

            ' A Nothing encoding writes UTF-8, and any existing file is overwritten.
            Dim textWriter As XmlTextWriter = New XmlTextWriter(strXmlFilename, Nothing)

            textWriter.Formatting = Formatting.Indented
            textWriter.Indentation = 4
            textWriter.IndentChar = " "c
            textWriter.WriteStartDocument()
            textWriter.WriteStartElement("Root")
            ' The form element is named after Name, which matches the element that
            ' _LoadFormDefaultValues looks up.
            textWriter.WriteStartElement(Me.Name)
            textWriter.WriteAttributeString("Top", Me.Top.ToString)
            textWriter.WriteAttributeString("Left", Me.Left.ToString)
            textWriter.WriteAttributeString("Width", Me.Width.ToString)
            textWriter.WriteAttributeString("Height", Me.Height.ToString)

            ' Writes the elements for the controls inside the form element, after its four
            ' attributes have been written.
            _SaveControlDefaultValues(Me, textWriter)

            textWriter.WriteEndElement()

            textWriter.Close()

        End If

    End Sub

    ''' <summary>
    ''' Passes each direct child to _SaveValue. _SaveValue calls back here for children, so the
    ''' whole tree is covered.
    ''' </summary>
    Private Sub _SaveControlDefaultValues(oControlObject As Control, ByRef oTextXmlWriter As XmlTextWriter)
        Dim oCtrl As Control
        For Each oCtrl In oControlObject.Controls
            _SaveValue(oCtrl, oTextXmlWriter)
        Next

    End Sub

    ''' <summary>
    ''' Writes an element only for controls whose Tag contains "#SAVE#". Child controls are visited
    ''' even when their parent is not saved.
    ''' </summary>
    Private Sub _SaveValue(ByRef oControl As Control, ByRef oXmlTextWriter As XmlTextWriter)

        If oControl.Tag IsNot Nothing AndAlso InStr(oControl.Tag.ToString, "#SAVE#") > 0 Then

            oXmlTextWriter.WriteStartElement(oControl.Name)

            Select Case True
                Case TypeOf oControl Is TextBox
                    oXmlTextWriter.WriteValue(CType(oControl, TextBox).Text)
                Case TypeOf oControl Is ComboBox

                    Dim oComboBox As ComboBox = CType(oControl, ComboBox)

                    If InStr(oControl.Tag.ToString, "#SAVEITEMS#") > 0 Then

                        oXmlTextWriter.WriteStartElement("Items")

                        ' kootaan combon itemit listaan
                        Dim oItems As List(Of String) = (From oItem In oComboBox.Items Select Conversions.ConvStr(oItem, "")).ToList
                        ' For #SAVEITEMS#, the current text becomes a most-recently-used list. For
                        ' example, items a, B, c with text "b" drop "B" case-insensitively and
                        ' give b, a, c. The list is then cut to 10 entries.
                        Dim strText As String = Conversions.ConvStr(oComboBox.Text, "")

                        ' Empty text leaves the existing item order unchanged.
                        If strText <> "" Then

                            ' Jos teksti on jo listassa, poistaan se listasta
                            If (From strItem In oItems Select Conversions.ConvStr(strItem, "").ToUpper).Contains(strText.ToUpper) Then oItems.RemoveAll(Function(strItem) Conversions.ConvStr(strItem, "").ToUpper = strText.ToUpper)

                            ' insertoidaan teksti listan kärkeen
                            oItems.Insert(0, Conversions.ConvStr(strText, ""))

                        End If

                        ' Listaa lyhennetään ottamalla siitä 10 ensimmäistä
                        oItems = (From strItem In oItems Select strItem Take 10).ToList

                        ' Each entry gets its own Item element. The reader depends on this element
                        ' order to rebuild the list.
                        For Each strItem In oItems
                            oXmlTextWriter.WriteStartElement("Item")
                            oXmlTextWriter.WriteValue(strItem)
                            oXmlTextWriter.WriteEndElement()
                        Next

                        oXmlTextWriter.WriteEndElement()

                    ElseIf InStr(oControl.Tag.ToString, "#SAVEVALUE#") > 0 Then
                        ' When nothing is selected, an empty element is still written. On load
                        ' this becomes an empty string in _ComboBoxValues.
                        If oComboBox.SelectedValue IsNot Nothing Then oXmlTextWriter.WriteValue(oComboBox.SelectedValue)
                    Else
                        oXmlTextWriter.WriteValue(oComboBox.Text)
                    End If
                Case TypeOf oControl Is RadioButton
                    oXmlTextWriter.WriteValue(CType(oControl, RadioButton).Checked)
                Case TypeOf oControl Is CheckBox
                    oXmlTextWriter.WriteValue(CType(oControl, CheckBox).Checked)
                Case TypeOf oControl Is DateTimePicker
                    oXmlTextWriter.WriteValue(CType(oControl, DateTimePicker).Value)
            End Select

            ' The element is closed before the children are visited. This keeps every saved
            ' control a direct child of the form element.
            oXmlTextWriter.WriteEndElement()
        End If

        If oControl.HasChildren = True Then
            'tallennetaan myös kontrollin lapsikontrollit
            _SaveControlDefaultValues(oControl, oXmlTextWriter)
        End If

    End Sub

    ''' <summary>
    ''' Sets back the busy cursor that the Load handler set.
    ''' </summary>
    Private Sub fBaseForm_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Binds the controls through cDataBinding using this form's binding-source cache and the
    ''' collection's owner control, then records the bound object.
    ''' </summary>
    Public Sub DatabindControls(ByRef oControlCollection As Control.ControlCollection, ByRef oDataContext As DataContext, ByRef oDatabaseObject As Object)

        cDataBinding.DatabindControls(oControlCollection, oDataContext, oDatabaseObject, FormBindingSourceCache, oControlCollection.Owner)
        DataboundObject = oDatabaseObject

    End Sub

    ''' <summary>
    ''' Returns the controls in pre-order, each parent before its children. An empty collection
    ''' gives an empty list.
    ''' </summary>
    Public Shared Function GetRecursiveControls(ByRef oControlCollection As Control.ControlCollection) As List(Of Control)

        Dim FoundControls As New List(Of Control)

        For Each oControl As Control In oControlCollection

            FoundControls.Add(oControl)

            If oControl.HasChildren Then
                FoundControls.AddRange(GetRecursiveControls(oControl.Controls))
            End If

        Next

        Return FoundControls

    End Function

    ''' <summary>
    ''' Moves focus to the txtDummyFocus text box from the designer, so that no toolstrip item or
    ''' edited control keeps it.
    ''' </summary>
    Public Sub FixToolstripFocus()

        txtDummyFocus.Focus()

    End Sub

    ''' <summary>
    ''' Makes every cached BindingSource re-read its current item, so controls show changes made to
    ''' the bound objects in code. Entries that are Nothing or are not a BindingSource are skipped.
    ''' </summary>
    Public Sub UpdateDataBindings()

        For Each oDictionaryEntry As DictionaryEntry In FormBindingSourceCache
            If oDictionaryEntry.Value IsNot Nothing Then
                If TypeOf (oDictionaryEntry.Value) Is BindingSource Then
                    Dim oBindingSource As BindingSource = oDictionaryEntry.Value
                    oBindingSource.ResetCurrentItem()
                End If
            End If
        Next

    End Sub

#Region "KeyDownEvents"

    ''' <summary>
    ''' Raised for Ctrl chords that the form's KeyDown handler receives; Shift variants exist only
    ''' for plus and space.
    ''' </summary>
    Public Event KeyDownCtrlEnter()
    Public Event KeyDownCtrlPlus()
    Public Event KeyDownCtrlPlusShift()
    Public Event KeyDownCtrlSpace()
    Public Event KeyDownCtrlSpaceShift()
    Public Event KeyDownCtrlS()

    Private Sub fBaseForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.Control = True Then

            ' Every Ctrl chord starts as handled. Only keys that fall through to Case Else are set
            ' back to unhandled.
            e.Handled = True

            Select Case e.KeyCode
                Case Keys.Enter
                    RaiseEvent KeyDownCtrlEnter()
                Case Keys.S
                    RaiseEvent KeyDownCtrlS()
                Case Keys.Oemplus
                    If e.Shift = True Then
                        RaiseEvent KeyDownCtrlPlusShift()
                    Else
                        RaiseEvent KeyDownCtrlPlus()
                    End If
                Case Keys.Space
                    If e.Shift = True Then
                        RaiseEvent KeyDownCtrlSpaceShift()
                    Else
                        RaiseEvent KeyDownCtrlSpace()
                    End If
                Case Keys.Z
                    ' sallitaan ctrl + z, jotta saadaan ctrl+z undon toimimaan
                Case Keys.OemMinus
                    ' sallitaan ctrl + - toimimaan excelin valinnan kumoamiseksi
                Case Keys.F
                    ' sallitaan ctrl + F find-toiminnon suorittamiselle
                Case Keys.Down
                    ' sallitaan datagridviewssä solujen siirron välineeksi
                Case Keys.Left
                    ' sallitaan datagridviewssä solujen siirron välineeksi
                Case Keys.Right
                    ' sallitaan datagridviewssä solujen siirron välineeksi
                Case Keys.Up
                    ' sallitaan datagridviewssä solujen siirron välineeksi
                Case Else
                    ' Ctrl chords not listed above stay unhandled, so controls and the rest of the
                    ' key handling can still act on them.
                    e.Handled = False
            End Select

        End If

    End Sub

#End Region

End Class

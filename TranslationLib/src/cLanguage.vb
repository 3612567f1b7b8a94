' Loads translations for one language from an XML file into a shared lookup table, then uses it to
' swap the visible texts of WinForms controls and tool strip items. ChangeLanguage must run first:
' it sets CurrentLanguage and fills _htTranslations, which GetTranslation reads for
' TranslateControl and TranslateToolStripMenuObject. The Finnish texts in the forms act as the
' lookup keys, so when Finnish is current nothing is replaced. All state is shared, so every form
' in the process sees the same language and table.
Imports System.Xml.Linq
Imports CommonLib
Imports System.Windows.Forms

Public Class cLanguage

    ''' <summary>
    ''' Public and shared, so a caller can point it at another file before calling ChangeLanguage,
    ''' which reads it on each call.
    ''' </summary>
    Public Shared _strLanguageFileLocation As String = Common.ApplicationPath() & "\Language\Language.xml"
    ''' <summary>
    ''' Keys are stored lowercased, so lookups ignore case: "Save" and "SAVE" find the same entry.
    ''' </summary>
    Public Shared _htTranslations As New Hashtable 'constant.ToLower() -> translation

    ''' <summary>
    ''' Starts as Finnish, so TranslateControl leaves everything untouched until ChangeLanguage
    ''' picks another language.
    ''' </summary>
    Private Shared m_oCurrentLanguage As eLanguage = eLanguage.Finnish

    Enum eLanguage
        Finnish = 1
        Chinese = 2
    End Enum

    Public Shared Property CurrentLanguage() As eLanguage
        Get
            Return m_oCurrentLanguage
        End Get
        Set(ByVal value As eLanguage)
            m_oCurrentLanguage = value
        End Set
    End Property

    ''' <summary>
    ''' Get list of all predestined Language
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetLanguageList() As List(Of eLanguage)
        ' The full enum list is built here, but the result returned below holds Finnish alone.
        Dim oLanguages As Array = System.Enum.GetValues(GetType(eLanguage))
        Dim oLanguageList As New List(Of eLanguage)(oLanguages.Length)

        For iTmp As Integer = 0 To oLanguages.Length - 1
            oLanguageList.Add(oLanguages.GetValue(iTmp))
        Next

        'Don't return foreign languages yet
        Dim oReturnlist As New List(Of cLanguage.eLanguage)
        oReturnlist.Add(cLanguage.eLanguage.Finnish)

        Return oReturnlist
    End Function

    Public Shared Function GetTranslation(ByVal strLabel As String) As String
        ' The label is lowercased to match how ChangeLanguage stored the keys; callers treat an
        ' empty result as no translation found.
        Return Conversions.ConvStr(_htTranslations.Item(strLabel.ToLower), "")
    End Function

    ''' <summary>
    ''' Load translations of given language from the language file
    ''' </summary>
    ''' <param name="iLanguageID"></param>
    ''' <remarks></remarks>
    Public Shared Sub ChangeLanguage(ByVal iLanguageID As Integer)
        Dim oTranslations As XElement
        Dim oTranslation As XElement

        ' When the file is missing, the table, the current language and any translations already
        ' loaded are all left as they were.
        If FileIO.FileSystem.FileExists(_strLanguageFileLocation) Then
            ' Clearing first drops the previous language's entries so they do not mix with the new
            ' ones.
            _htTranslations.Clear()
            'Finnish is default language
            Select Case iLanguageID
                Case eLanguage.Finnish : CurrentLanguage = eLanguage.Finnish
                Case eLanguage.Chinese : CurrentLanguage = eLanguage.Chinese
                ' An unknown ID falls back to Finnish for CurrentLanguage, yet the XML lookup
                ' below still uses the raw ID: ChangeLanguage(3) sets Finnish but searches for
                ' lang id="3".
                Case Else : CurrentLanguage = eLanguage.Finnish
            End Select

            Dim oXDocument As XDocument = XDocument.Load(_strLanguageFileLocation)
            oTranslations = cLanguageDocument.GetLangElement(oXDocument, iLanguageID)

            For Each oTranslation In oTranslations.Elements
                ' The first translation of a constant wins; a later one whose constant differs
                ' only by case, such as "OK" after "ok", is skipped.
                If _htTranslations.ContainsKey(oTranslation.Attribute("constant").Value.ToLower) = False Then
                    _htTranslations.Add(oTranslation.Attribute("constant").Value.ToLower, oTranslation.Value)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Translate given object and is children objects to current language
    ''' </summary>
    ''' <param name="oControl"></param>
    ''' <remarks></remarks>
    Public Shared Sub TranslateControl(ByRef oControl As Control)
        Dim strTrans As String
        ' Form texts are written in Finnish and serve as the keys, so there is nothing to replace.
        If CurrentLanguage = eLanguage.Finnish Then Exit Sub 'No translations to Finnish
        Try

            'Control not yet translated
            Select Case True
                ' Cases are tested top to bottom and only the first match runs; LinkLabel, which
                ' derives from Label, is handled here too.
                Case TypeOf oControl Is Label
                    strTrans = GetTranslation(CType(oControl, Label).Text)
                    If strTrans <> "" Then CType(oControl, Label).Text = strTrans 'Translate Text
                Case TypeOf oControl Is Button
                    strTrans = GetTranslation(CType(oControl, Button).Text)
                    If strTrans <> "" Then CType(oControl, Button).Text = strTrans 'Translate Text
                Case TypeOf oControl Is ComboBox
                    'Do not translate combobox items
                Case TypeOf oControl Is RadioButton
                    strTrans = GetTranslation(CType(oControl, RadioButton).Text)
                    If strTrans <> "" Then CType(oControl, RadioButton).Text = strTrans 'Translate Text
                Case TypeOf oControl Is CheckBox
                    strTrans = GetTranslation(CType(oControl, CheckBox).Text)
                    If strTrans <> "" Then CType(oControl, CheckBox).Text = strTrans 'Translate Text

                Case TypeOf oControl Is Form
                    strTrans = GetTranslation(CType(oControl, Form).Text)
                    If strTrans <> "" Then CType(oControl, Form).Text = strTrans 'Translate Text

                ' Only column header texts are translated; cell contents are left alone.
                Case TypeOf oControl Is DataGridView
                    Dim oColumns As DataGridViewColumnCollection
                    Dim oColumn As DataGridViewColumn
                    oColumns = CType(oControl, DataGridView).Columns
                    For Each oColumn In oColumns
                        strTrans = GetTranslation(oColumn.HeaderText)
                        If strTrans <> "" Then oColumn.HeaderText = strTrans 'translate
                    Next

                ' MenuStrip derives from ToolStrip, so this case has to stay above the ToolStrip
                ' case; the order keeps menus on this branch.
                Case TypeOf oControl Is MenuStrip
                    Dim oMenu As MenuStrip
                    Dim oItem As Object
                    oMenu = CType(oControl, MenuStrip)
                    For Each oItem In oMenu.Items
                        TranslateToolStripMenuObject(oItem)
                    Next

                Case TypeOf oControl Is ToolStrip
                    Dim oMenu As ToolStrip
                    Dim oItem As Object
                    oMenu = CType(oControl, ToolStrip)
                    For Each oItem In oMenu.Items
                        TranslateToolStripMenuObject(oItem)
                    Next
                Case TypeOf oControl Is TabControl
                    Dim oTabControl As TabControl
                    Dim oTabItem As TabPage
                    ' Only the tab captions are translated here; the controls inside each page are
                    ' not reached by this case.
                    oTabControl = DirectCast(oControl, TabControl)
                    For Each oTabItem In oTabControl.TabPages
                        strTrans = GetTranslation(oTabItem.Text)
                        If strTrans <> "" Then oTabItem.Text = strTrans
                    Next

                Case TypeOf oControl Is GroupBox
                    strTrans = GetTranslation(CType(oControl, GroupBox).Text)
                    If strTrans <> "" Then CType(oControl, GroupBox).Text = strTrans 'Translate Text

            End Select


        Catch ex As Exception
            'Do nothing, because any label should not have empty text property
        End Try
    End Sub

    ''' <summary>
    ''' Handles menu items, recursing through their drop-down items, and tool strip buttons; any
    ''' other item type, such as separators, is passed over.
    ''' </summary>
    Public Shared Sub TranslateToolStripMenuObject(ByRef oToolStripMenuObject As Object)
        Dim oMenuItem As ToolStripMenuItem
        Dim oToolStripButton As ToolStripButton
        Dim oObjectItem As Object
        Dim strTextTrans As String
        Dim strToolTipTrans As String
        Dim strText As String
        If TypeOf oToolStripMenuObject Is ToolStripMenuItem Then
            oMenuItem = CType(oToolStripMenuObject, ToolStripMenuItem)
            strText = oMenuItem.Text
            If strText.Length > 0 Then
                ' Strips one leading mnemonic marker so "&File" is looked up as "File"; an
                ' ampersand in any other position stays in the key.
                If strText.First = "&" Then strText = strText.Substring(1, strText.Length - 1)
            End If
            strTextTrans = GetTranslation(strText) 'translate
            If strTextTrans <> "" Then
                ' The translated text replaces the whole caption, so the mnemonic survives only if
                ' the translation itself contains an ampersand.
                oMenuItem.Text = strTextTrans
            End If
            ' The tooltip is looked up with the same key as the text, so both end up holding the
            ' same translation.
            strToolTipTrans = GetTranslation(strText) 'translate
            If strToolTipTrans <> "" Then
                oMenuItem.ToolTipText = strToolTipTrans
            End If
            'Translate subitems
            If oMenuItem.HasDropDownItems Then
                For Each oObjectItem In oMenuItem.DropDownItems
                    ' Recursion walks the whole menu tree, one level of drop-down items per call.
                    TranslateToolStripMenuObject(oObjectItem)
                Next
            End If
        ElseIf TypeOf oToolStripMenuObject Is ToolStripButton Then
            oToolStripButton = CType(oToolStripMenuObject, ToolStripButton)
            strText = oToolStripButton.Text
            If strText.Length > 0 Then
                If strText.First = "&" Then strText = strText.Substring(1, strText.Length - 1)
            End If
            strTextTrans = GetTranslation(strText) 'translate
            If strTextTrans <> "" Then
                oToolStripButton.Text = strTextTrans
            End If
            strToolTipTrans = GetTranslation(strText) 'translate
            If strToolTipTrans <> "" Then
                oToolStripButton.ToolTipText = strToolTipTrans
            End If
        End If
    End Sub

End Class

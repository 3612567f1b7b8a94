' Base form for record-editing screens that keeps a view, edit or search mode, switches the
' toolbar buttons and input controls to match, and maps Ctrl-key shortcuts onto the same button
' handlers. A LINQ to SQL DataContext held by the form acts as the unit of work: Save, New, New
' Copy and Delete submit it, and Undo rolls back its pending change set. Record navigation goes
' through a key list; its index events update the position label and are re-raised for inheriting
' forms. The click handlers are Overridable, so inheriting forms can add record-specific work
' around these shared steps.
#Region "Option and Import definitions"
Option Explicit On 
Option Strict On
Imports System
Imports System.Data.Linq
Imports System.ComponentModel
Imports System.Resources
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows
Imports DatabaseLib
Imports CommonLib
Imports ControlLib
Imports TranslationLib
Imports BaseLinqLib
Imports InformationServiceLib
#End Region

Public Class fBaseMainForm

#Region "Properties and Variables"

    ''' <summary>
    ''' The aliases below take the value of the member they name, so View is 0, Edit is 1 and Search
    ''' is 2. A form set to Browse or AddNew therefore compares equal to View or Edit in every mode
    ''' check in this class.
    ''' </summary>
    Public Enum enmFormMode
        View
        Edit
        Search
        ' The other names the forms use for these modes.
        None = View : [ReadOnly] = View : Browse = View : Browsing = View : iFormModeSelect = View : Lookup = View
        NewRecord = Edit : AddNew = Edit : iFormModeNew = Edit : EditOrNewRecord = Edit : EditingOrCreating = Edit : BrowseEdit = Edit
    End Enum

    Private m_enmFormMode As enmFormMode
    Dim m_iKey As Integer
    Private m_eFormMode As enmFormMode
    Dim m_fListForm As fBaseList
    Public Event KeyListNeedsRefreshing()

    ''' <summary>
    ''' WithEvents means the Handles clauses below follow whatever instance this field holds.
    ''' Replacing it through the Keylist property moves the IndexChanged and
    ''' RecordPositionTextNeedsUpdating handling to the new list.
    ''' </summary>
    Private WithEvents m_oKeylist As New cKeyList(Of Object)(Nothing)

    Property FormMode() As enmFormMode
        Get
            Return m_eFormMode
        End Get
        Set(ByVal Value As enmFormMode)
            m_eFormMode = Value
        End Set
    End Property

    Property ListForm() As fBaseList
        Get
            Return m_fListForm
        End Get
        Set(ByVal Value As fBaseList)
            m_fListForm = Value
        End Set
    End Property

    Property Keylist() As cKeyList(Of Object)
        Get
            Return m_oKeylist
        End Get
        Set(ByVal Value As cKeyList(Of Object))
            m_oKeylist = Value
        End Set
    End Property

    Private m_oDataboundObject As Object
    ''' <summary>
    ''' Save the current Data bound object AKA the DataSource used for the form
    ''' </summary>
    ''' <remarks></remarks>
    Public Property DataboundObject() As Object
        Get
            Return m_oDataboundObject
        End Get
        Set(ByVal value As Object)
            m_oDataboundObject = value
        End Set
    End Property


    Event KeyListIndexChanged()

    ''' <summary>
    ''' Refreshes the position label first, then re-raises the change so inheriting forms can load
    ''' the record at the new index.
    ''' </summary>
    Private Sub MyKeyListIndexChanged() Handles m_oKeylist.IndexChanged
        UpdateKeyListPositionText()

        RaiseEvent KeyListIndexChanged()
    End Sub

    ''' <summary>
    ''' Handles both the key list's text-update request and, through the call above, every index
    ''' change, so lblRecords stays in step with Keylist.IndexText.
    ''' </summary>
    Private Sub UpdateKeyListPositionText() Handles m_oKeylist.RecordPositionTextNeedsUpdating
        lblRecords.Text = Keylist.IndexText
    End Sub

    ''' <summary>
    ''' One context shared by the Save, Undo, New, New Copy and Delete handlers. Nothing in this
    ''' class disposes of it.
    ''' </summary>
    Dim m_oDataContext As DataContext

    ''' <summary>
    ''' A general-purpose Datacontext property for each MainForm. 
    ''' Form datacontext should be created once and disposed (should it?) only when the form disappears.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DataContext As DataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As DataContext)
            m_oDataContext = value
        End Set
    End Property

#End Region

#Region "Navigator Methods"
    Private Sub fBaseMainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Shortcuts act only while Ctrl is held, and each one checks the mode so that it only
        ' fires when the matching button would be enabled.
        If e.Control = True Then
            Select Case e.KeyCode
                ' Ctrl+Enter toggles between modes. In View it starts editing, and in Edit it
                ' saves, which also returns the form to View.
                Case Keys.Enter
                    If FormMode = enmFormMode.View Then
                        btnEdit_Click(Me, e)
                    ElseIf FormMode = enmFormMode.Edit Then
                        btnSave_Click(Me, e)
                    End If
                Case Keys.S
                    If FormMode = enmFormMode.Edit Then
                        btnSave_Click(Me, e)
                    End If
                ' Ctrl+Plus or Ctrl+Space creates a new record. Adding Shift, as in
                ' Ctrl+Shift+Space, creates a copy instead.
                Case Keys.Oemplus, Keys.Space
                    If FormMode = enmFormMode.View Then
                        If e.Shift Then
                            btnNewCopy_Click(Me, e)
                        Else
                            btnNew_Click(Me, e)
                        End If
                    End If
                Case Keys.Z
                    If FormMode = enmFormMode.Edit Then
                        btnUndo_Click(Me, e)
                    End If
                Case Keys.OemMinus
                    If FormMode = enmFormMode.View Then
                        btnDelete_Click(Me, e)
                    End If
                Case Keys.F
                    If FormMode = enmFormMode.View Then
                        btnSearch_Click(Me, e)
                    End If
                ' The arrow keys map to the navigation buttons: Down goes to the first record,
                ' Left to the previous, Right to the next and Up to the last.
                Case Keys.Down
                    If FormMode = enmFormMode.View Then
                        btnFirst_Click(Me, e)
                    End If
                Case Keys.Left
                    If FormMode = enmFormMode.View Then
                        btnPrevious_Click(Me, e)
                    End If
                Case Keys.Right
                    If FormMode = enmFormMode.View Then
                        btnNext_Click(Me, e)
                    End If
                Case Keys.Up
                    If FormMode = enmFormMode.View Then
                        btnLast_Click(Me, e)
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Forces View mode on load, so controls start read-only and only the view buttons are enabled.
    ''' </summary>
    Private Sub fBaseMainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bDisplayAds As Boolean = False
        ChangeFormMode(enmFormMode.View)

        bDisplayAds = Common.ProgramMode = Common.eProgramMode.Development And Common.Distributor = Common.eDistributor.Yritystietojarjestelma
        bDisplayAds = bDisplayAds And (Me.Name = "fInvoice" Or Me.Name = "fSalesOrder")
        DisplayAds(False)

        'Form title
        Me.Text &= " - " & Common.LoginSqlServer & " - " & Common.LoginDatabase
        ' Load runs when the form is first shown. The DataContext must already be assigned by then
        ' for the company name to appear in the title.
        If Not Me.DataContext Is Nothing Then
            Me.Text = Me.Text & " - " & Company.GetDefaultCompany(Me.DataContext).CompanyName
        End If
    End Sub

    ''' <summary>
    ''' False hides both the banner picture and its panel. True loads the default banner resource
    ''' and shows both.
    ''' </summary>
    Protected Friend Sub DisplayAds(ByVal bDisplayAds As Boolean)
        Dim bTrue As Boolean = True
        If bDisplayAds = False Then
            picBanner.Visible = False
            pnlBanner.Visible = False
        ElseIf bDisplayAds = bTrue Then
            picBanner.Image = My.Resources.defaultbanner
            picBanner.Visible = True
            pnlBanner.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Walks the control tree recursively, descending only into TableLayoutPanel, Panel and
    ''' GroupBox containers. Control types not listed below are left untouched and their children
    ''' are not visited.
    ''' </summary>
    Protected Overridable Sub EnableControls(ByVal oControl As Control, ByVal bEnabled As Boolean)

        Dim bControlReadOnly As Boolean
        For Each oChildControl As Control In oControl.Controls
            bControlReadOnly = False
            ' A Tag containing "[readonly]" in any letter case keeps the control locked even in
            ' Edit mode. For example, with Tag "Total [ReadOnly]" and bEnabled True, a TextBox
            ' gets ReadOnly = False Or True = True. Buttons ignore this tag.
            If (Conversions.ConvStr(oChildControl.Tag, "").ToLower).Contains("[readonly]".ToLower) Then
                bControlReadOnly = True
            End If
            ' Select Case True runs only the first matching case for each child.
            Select Case True
                Case TypeOf (oChildControl) Is TableLayoutPanel
                    EnableControls(oChildControl, bEnabled)

                Case TypeOf (oChildControl) Is Panel
                    EnableControls(oChildControl, bEnabled)

                Case TypeOf (oChildControl) Is GroupBox
                    EnableControls(oChildControl, bEnabled)

                Case TypeOf (oChildControl) Is Button
                    CType(oChildControl, Button).Enabled = bEnabled
                ' Text boxes are made read-only rather than disabled, and their background is kept
                ' white, so text stays selectable and looks the same in both modes.
                Case TypeOf (oChildControl) Is TextBox
                    CType(oChildControl, TextBox).BackColor = Color.White
                    CType(oChildControl, TextBox).ReadOnly = Not bEnabled Or bControlReadOnly
                ' Combo boxes are forced to DropDownList, so free text can never be typed, and are
                ' disabled rather than made read-only.
                Case TypeOf (oChildControl) Is ComboBox
                    CType(oChildControl, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList
                    CType(oChildControl, ComboBox).BackColor = Color.White
                    CType(oChildControl, ComboBox).Enabled = bEnabled And Not bControlReadOnly
                Case TypeOf (oChildControl) Is RadioButton
                    CType(oChildControl, RadioButton).Enabled = bEnabled And Not bControlReadOnly
                Case TypeOf (oChildControl) Is CheckBox
                    CType(oChildControl, CheckBox).Enabled = bEnabled And Not bControlReadOnly
                Case TypeOf (oChildControl) Is DateTimePicker
                    CType(oChildControl, DateTimePicker).Enabled = bEnabled And Not bControlReadOnly
                Case TypeOf (oChildControl) Is DataGridView
                    Dim oDatagridview As DataGridView = CType(oChildControl, DataGridView)

                    ' A grid is fully editable only when enabled and not tagged read-only.
                    ' Otherwise the user cannot edit cells, add rows or delete rows, and its
                    ' delete buttons are switched off as well.
                    If bEnabled And Not bControlReadOnly Then
                        'Full editing in update or insert
                        oDatagridview.EditMode = DataGridViewEditMode.EditOnKeystroke

                    Else
                        'Disabled editing in update or insert
                        oDatagridview.EditMode = DataGridViewEditMode.EditProgrammatically
                    End If
                    oDatagridview.AllowUserToDeleteRows = bEnabled And Not bControlReadOnly
                    oDatagridview.AllowUserToAddRows = bEnabled And Not bControlReadOnly
                    'Delete-buttons
                    DatagridViewController.EnableDeleteButtons(oDatagridview, bEnabled And Not bControlReadOnly)
                    oDatagridview.Refresh()
            End Select
        Next
    End Sub


    ''' <summary>
    ''' Disable edit-buttons and enable save and cancel set makes the form editable
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EnableButtons(ByVal enmFormMode As enmFormMode)

        ' View enables editing, creation, deletion, search, list and navigation, while Edit
        ' enables only Save and Undo. Search matches neither value, so every button here is
        ' disabled and the controls are locked.
        btnEdit.Enabled = enmFormMode = enmFormMode.View
        btnSave.Enabled = enmFormMode = enmFormMode.Edit
        btnUndo.Enabled = enmFormMode = enmFormMode.Edit
        btnNew.Enabled = enmFormMode = enmFormMode.View
        btnNewCopy.Enabled = enmFormMode = enmFormMode.View
        btnDelete.Enabled = enmFormMode = enmFormMode.View
        btnSearch.Enabled = enmFormMode = enmFormMode.View
        btnList.Enabled = enmFormMode = enmFormMode.View
        btnFirst.Enabled = enmFormMode = enmFormMode.View
        btnPrevious.Enabled = enmFormMode = enmFormMode.View
        btnNext.Enabled = enmFormMode = enmFormMode.View
        btnLast.Enabled = enmFormMode = enmFormMode.View


        ' Input controls become editable only in Edit mode.
        EnableControls(Me, enmFormMode = enmFormMode.Edit)


        ' The toolbar colour marks the mode: Azure while Edit is available (View), LightYellow
        ' otherwise.
        If btnEdit.Enabled Then
            ToolStrip2.BackColor = Color.Azure
        Else
            ToolStrip2.BackColor = Color.LightYellow
        End If

    End Sub

    ''' <summary>
    ''' Every caller goes through here so that FormMode, the buttons and the controls change
    ''' together. A value outside the three modes, such as an integer cast, updates FormMode but
    ''' leaves the buttons as they were.
    ''' </summary>
    Public Sub ChangeFormMode(ByVal enmNewFormMode As enmFormMode)
        FormMode = enmNewFormMode
        Select Case enmNewFormMode
            Case enmFormMode.View
                EnableButtons(enmNewFormMode)
            Case enmFormMode.Edit
                EnableButtons(enmNewFormMode)
            Case enmFormMode.Search
                EnableButtons(enmNewFormMode)
        End Select
    End Sub

    Protected Overridable Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ChangeFormMode(enmFormMode.Edit)
    End Sub
    ''' <summary>
    ''' DataContext must be set. If SubmitChanges throws, the mode change is skipped and the form
    ''' stays in Edit, so the user can correct the data and save again.
    ''' </summary>
    Protected Overridable Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        FixToolstripFocus()
        DataContext.SubmitChanges()
        ChangeFormMode(enmFormMode.View)
    End Sub

    ''' <summary>
    ''' Reverts pending work without touching the database. Updated entities are reloaded with their
    ''' stored values, pending inserts are withdrawn, and pending deletes are re-queued as inserts,
    ''' which cancels them. The change set is captured once before these calls.
    ''' </summary>
    Protected Overridable Sub btnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndo.Click
        ChangeFormMode(enmFormMode.View)
        Dim cs As ChangeSet = DataContext.GetChangeSet()
        DataContext.Refresh(RefreshMode.OverwriteCurrentValues, cs.Updates)
        ' DeleteOnSubmit on an entity that is pending insert removes it from the insert list.
        For Each oTemp As Object In cs.Inserts
            Dim table As ITable = Me.DataContext.GetTable(oTemp.GetType())
            table.DeleteOnSubmit(oTemp)
        Next
        For Each oTemp As Object In cs.Deletes
            Dim table As ITable = Me.DataContext.GetTable(oTemp.GetType())
            table.InsertOnSubmit(oTemp)
        Next

        UpdateDataBindings()


    End Sub

    ''' <summary>
    ''' Enters Edit mode first, then flushes any pending changes. This is skipped when no
    ''' DataContext has been assigned.
    ''' </summary>
    Protected Friend Overridable Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click

        ChangeFormMode(enmFormMode.Edit)
        If DataContext IsNot Nothing Then
            DataContext.SubmitChanges()
        End If
    End Sub

    ''' <summary>
    ''' Same shared steps as New. The copying itself is left to overriding forms.
    ''' </summary>
    Protected Overridable Sub btnNewCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewCopy.Click

        ChangeFormMode(enmFormMode.Edit)
        If DataContext IsNot Nothing Then
            DataContext.SubmitChanges()
        End If
    End Sub

    ''' <summary>
    ''' The base handler only submits pending changes and returns to View. DeleteConfirmation is not
    ''' called here. DataContext must be set.
    ''' </summary>
    Public Overridable Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        DataContext.SubmitChanges()
        ChangeFormMode(enmFormMode.View)

    End Sub

    ''' <summary>
    ''' Shows an OK/Cancel question box and returns True only when OK is chosen. Closing the box
    ''' counts as False.
    ''' </summary>
    Function DeleteConfirmation() As Boolean
        Dim DR As DialogResult
        DR = MessageBox.Show("Poistetaanko kohde?", "Vahvista poisto", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If DR = Windows.Forms.DialogResult.OK Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same pattern as DeleteConfirmation, used for copying: only OK returns True.
    ''' </summary>
    Function NewCopyConfirmation() As Boolean
        Dim DR As DialogResult
        DR = MessageBox.Show("Kopioidaanko kohde?", "Vahvista kopiointi", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If DR = Windows.Forms.DialogResult.OK Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Does nothing when no list form has been assigned. Otherwise it shows the list form and
    ''' brings it to the front.
    ''' </summary>
    Public Overridable Sub btnList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnList.Click
        If ListForm IsNot Nothing Then
            m_fListForm.Show()
            m_fListForm.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The base handler only refreshes the position label.
    ''' </summary>
    Protected Friend Overridable Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        lblRecords.Text = Keylist.IndexText
    End Sub

    ''' <summary>
    ''' The label update and KeyListIndexChanged come from this form's IndexChanged handler, not
    ''' from this method.
    ''' </summary>
    Protected Friend Overridable Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Keylist.NextIndex()
    End Sub

    Protected Friend Overridable Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        Keylist.PreviousIndex()
    End Sub

    ''' <summary>
    ''' The refresh event is raised before moving, so subscribers can reload the key list and the
    ''' jump lands on the first entry of the fresh list. btnLast_Click follows the same order.
    ''' </summary>
    Protected Friend Overridable Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click
        RaiseEvent KeyListNeedsRefreshing()
        Keylist.FirstIndex()
    End Sub

    Protected Friend Overridable Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click
        RaiseEvent KeyListNeedsRefreshing()
        Keylist.LastIndex()
    End Sub

    ''' <summary>
    ''' Binds the controls through cDataBinding, using this form's binding-source cache, then
    ''' records the object as DataboundObject so later code can reach the bound source.
    ''' </summary>
    Public Sub DatabindControls(ByRef oControlCollection As System.Windows.Forms.Control.ControlCollection, ByRef oDataContext As DataContext, ByRef oDatabaseObject As Object)
        cDataBinding.DatabindControls(oControlCollection, oDataContext, oDatabaseObject, Me.FormBindingSourceCache, Me)
        Me.DataboundObject = oDatabaseObject

    End Sub

#End Region

End Class

''' <summary>
''' Edits one search condition and the list of database fields it targets, in a form that is built
''' around a caller-supplied condition and data context. The constructor stores both before the
''' designer controls are created, and the Load handler binds them if a condition was given. Adding
''' or deleting a field updates the shared data context and rebuilds or edits the grid's binding
''' list. The add-field handler rebuilds the grid only after the grid has been bound once. Saving
''' sets the dialog result and leaves submitting the changes on the data context to the caller.
''' </summary>
Public Class fSearchFormCondition
    Inherits Base.fBaseForm


#Region "Properties"

    Private m_oDataContext As System.Data.Linq.DataContext
    Public Property DataContext() As System.Data.Linq.DataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As System.Data.Linq.DataContext)
            m_oDataContext = value
        End Set
    End Property

    Private m_oSearchFormCondition As DatabaseLib.SearchFormCondition
    Public Property SearchFormCondition() As DatabaseLib.SearchFormCondition
        Get
            Return m_oSearchFormCondition
        End Get
        Set(ByVal value As DatabaseLib.SearchFormCondition)
            m_oSearchFormCondition = value
        End Set
    End Property

    ''' <summary>
    ''' This is the grid's current data source, and each rebind replaces it with a new list rather
    ''' than refreshing it.
    ''' </summary>
    Private m_lstSearchFormConditionFields As System.ComponentModel.IBindingList
    Public Property SearchFormConditionFields() As System.ComponentModel.IBindingList
        Get
            Return m_lstSearchFormConditionFields
        End Get
        Set(ByVal value As System.ComponentModel.IBindingList)
            m_lstSearchFormConditionFields = value
        End Set
    End Property

#End Region

#Region "Constructors"
    Public Sub New(ByRef oSearchFormCondition As DatabaseLib.SearchFormCondition, ByRef oDataContext As System.Data.Linq.DataContext)
        ' Both values are set before InitializeComponent so they are already in place when the
        ' Load handler binds data.
        Me.DataContext = oDataContext
        Me.SearchFormCondition = oSearchFormCondition
        Me.InitializeComponent()
    End Sub
#End Region

    Private Sub fSearchFormCondition_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ControlLib.DatagridViewController.SetSearchFormConditionFieldsDatagridView(Me.grdSearchFormConditionFields)

        ControlLib.ComboBoxController.SetDynamicControlComboBox(Me.cmbControlTypes)

        If Me.SearchFormCondition IsNot Nothing Then
            Me.BindData(Me.SearchFormCondition)
        End If
    End Sub

    Public Overrides Sub BindData(Optional ByVal oDatabaseObject As Object = Nothing)
        ' The shared base routine binds every control on the form to the given object through the
        ' data context.
        Me.DatabindControls(Me.Controls, Me.DataContext, oDatabaseObject)

        ' The grid's list is built from Me.SearchFormCondition rather than from the argument, so
        ' the condition must not be Nothing here.
        Me.SearchFormConditionFields = Me.SearchFormCondition.SearchFormConditionFields.GetNewBindingList()
        Me.grdSearchFormConditionFields.DataSource = Me.SearchFormConditionFields

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim bHasData As Boolean = True

        If bHasData = True Then
            ' On a form shown with ShowDialog, setting DialogResult closes the form and returns OK
            ' to the caller.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub btnNewSearchFormCondition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewConditionField.Click
        If Me.SearchFormCondition IsNot Nothing Then

            Dim sDatabaseField As String = InputBox("Anna hakuehdon tietokantakentän nimi", "Hakuehdon kohdekentän tiedot")

            ' InputBox returns an empty string when the user cancels, so cancelling shows the same
            ' required-name message as an empty entry.
            If sDatabaseField <> "" Then
                Dim oSearchFormConditionField As DatabaseLib.SearchFormConditionField = DatabaseLib.SearchFormConditionField.CreateNew(sDatabaseField)
                oSearchFormConditionField.SearchFormConditionFieldIsEnabled = True
                oSearchFormConditionField.SearchFormCondition = Me.SearchFormCondition
                ' After the new field is linked to the condition, the list is rebuilt from the
                ' condition's field collection so the grid shows the current fields.
                Me.BindSearchFormConditionFields()
            Else
                MsgBox("Tietokantakentän nimi on pakollinen")
            End If

        End If
    End Sub

    Private Sub btnDeleteSearchFormCondition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteConditionField.Click
        Dim msg As MsgBoxResult

        Try
            Me.Cursor = Cursors.WaitCursor

            If Me.grdSearchFormConditionFields.SelectedCells.Count > 0 Then
                ' The deleted field is taken from the row of the first selected cell, even when
                ' cells in several rows are selected.
                Dim oSearchFormConditionFieldToDelete As DatabaseLib.SearchFormConditionField = CType(Me.grdSearchFormConditionFields.SelectedCells(0).OwningRow.DataBoundItem, DatabaseLib.SearchFormConditionField)
                msg = MsgBox("Haluatko poistaa valitun rajausehdon kohdekentän?", MsgBoxStyle.YesNo)
                If msg = MsgBoxResult.Yes Then
                    ' DeleteOnSubmit only marks the entity for deletion, and the database row is
                    ' removed when the data context's changes are submitted.
                    CType(Me.DataContext, DatabaseLib.DatabaseDataContext).SearchFormConditionFields.DeleteOnSubmit(oSearchFormConditionFieldToDelete)
                    ' Removing the field from the binding list updates the grid at once without a
                    ' rebind.
                    Me.SearchFormConditionFields.Remove(oSearchFormConditionFieldToDelete)
                End If
            End If

        Catch ex As Exception
            MsgBox("Virhe raportin rajausehdon kohdekentän poistamisessa: " + ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub BindSearchFormConditionFields()
        ' The method does nothing until BindData has given the grid a data source.
        If Me.grdSearchFormConditionFields.DataSource IsNot Nothing Then
            Me.SearchFormConditionFields = Me.SearchFormCondition.SearchFormConditionFields.GetNewBindingList()
            Me.grdSearchFormConditionFields.DataSource = Me.SearchFormConditionFields
        End If
    End Sub
End Class

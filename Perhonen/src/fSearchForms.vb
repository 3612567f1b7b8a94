' Lists the stored search forms and lets the user view, add, edit and delete the conditions of the
' selected one in a grid. The constructor swaps in a context from RecreateDatacontext, and every
' query, dialog, queued deletion and save in the form goes through that context. Load fills the
' list box, each change of selection rebinds the grid through BindSearchFormConditions, and the
' Save button writes the context's pending changes with SubmitChanges.
Imports System.Data.Linq
Imports DatabaseLib
Imports CommonLib
Imports LemonLib.Constants
Imports System.ComponentModel
Imports ControlLib
Imports ControlLib.DatabaseUtilities

Public Class fSearchForms

    Private m_oDataContext As DataContext
    Property DataContext() As DataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As DataContext)
            m_oDataContext = value
        End Set
    End Property

    Private m_lstSearchForms As New SortableBindingList(Of SearchForm)
    Property SearchForms() As SortableBindingList(Of SearchForm)
        Get
            Return m_lstSearchForms
        End Get
        Set(ByVal value As SortableBindingList(Of SearchForm))
            m_lstSearchForms = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the binding list that is currently the grid's data source, so that a deletion that
    ''' removes an item here also updates the grid.
    ''' </summary>
    Private m_lstSearchFormConditions As IBindingList
    Property SearchFormConditions() As IBindingList
        Get
            Return m_lstSearchFormConditions
        End Get
        Set(ByVal value As IBindingList)
            m_lstSearchFormConditions = value
        End Set
    End Property

    Public Sub New(ByRef oDataContext As DataContext)

        ' The argument must be a DatabaseDataContext or the cast throws. The form keeps the
        ' context that RecreateDatacontext returns.
        DataContext = CType(oDataContext, DatabaseDataContext).RecreateDatacontext(False)

        InitializeComponent()

    End Sub

    Private Sub fSearchForms_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ToList runs the query once, so records added later appear only when the form is loaded
        ' again.
        SearchForms = New SortableBindingList(Of SearchForm)(SearchForm.GetAllRecords(CType(DataContext, DatabaseDataContext)).ToList)

        lstSearchForms.ValueMember = "SearchFormNumber"
        lstSearchForms.DisplayMember = "SearchFormDescriptionShort"
        ' Display and value members are set first so the binding uses them at once. Setting
        ' DataSource can select the first item and raise SelectedIndexChanged, which fills the
        ' grid.
        lstSearchForms.DataSource = SearchForms

        DatagridViewController.SetSearchFormConditionsDatagridView(grdSearchFormConditions)

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Handles both a grid double-click and the edit button. Only the row of the first selected
    ''' cell is edited. The dialog's result is ignored and the grid is not rebound.
    ''' </summary>
    Private Sub btnEditSearchFormCondition_Click(ByVal sender As Object, ByVal e As EventArgs) Handles grdSearchFormConditions.DoubleClick, _
                                                                                               btnEditCondition.Click

        If grdSearchFormConditions.SelectedCells.Count > 0 Then
            Dim oCondition As SearchFormCondition = CType(grdSearchFormConditions.SelectedCells(0).OwningRow.DataBoundItem, SearchFormCondition)
            If Not lstSearchForms.SelectedItem Is Nothing Then
                Dim oSearchForm As SearchForm = CType(lstSearchForms.SelectedItem, SearchForm)
                Dim fSearchFormCondition As New fSearchFormCondition(oCondition, DataContext)
                fSearchFormCondition.ShowDialog()
            End If
        End If

    End Sub

    Private Sub btnNewSearchFormCondition_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNewCondition.Click

        If Not lstSearchForms.SelectedItem Is Nothing Then
            Dim oSearchForm As SearchForm = CType(lstSearchForms.SelectedItem, SearchForm)
            Dim oSearchFormCondition As SearchFormCondition = SearchFormCondition.CreateNew(oSearchForm)
            oSearchFormCondition.SearchFormConditionIsVisible = True
            Dim fSearchFormCondition As New fSearchFormCondition(oSearchFormCondition, DataContext)

            ' The condition is tied to the form and the grid rebuilt only when the dialog returns
            ' OK.
            If fSearchFormCondition.ShowDialog = Windows.Forms.DialogResult.OK Then
                oSearchFormCondition.SearchForm = oSearchForm
                BindSearchFormConditions()
            End If
        End If

    End Sub

    Private Sub btnDeleteSearchFormCondition_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteCondition.Click

        Try
            Me.Cursor = Cursors.WaitCursor

            If grdSearchFormConditions.SelectedCells.Count > 0 Then
                Dim oCondition As SearchFormCondition = CType(grdSearchFormConditions.SelectedCells(0).OwningRow.DataBoundItem, SearchFormCondition)

                If MsgBox("Haluatko poistaa valitun rajausehdon?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' DeleteOnSubmit only marks the row. It leaves the database on the next
                    ' SubmitChanges, and removing it from the bound list updates the grid now.
                    CType(DataContext, DatabaseDataContext).SearchFormConditions.DeleteOnSubmit(oCondition)
                    SearchFormConditions.Remove(oCondition)
                End If
            End If
        Catch ex As Exception
            MsgBox("Virhe raportin rajausehdon poistamisessa: " & ex.Message)
        Finally
            ' Restores the cursor whether the deletion succeeded, was declined or threw.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub lstSearchForms_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSearchForms.SelectedIndexChanged
        BindSearchFormConditions()
    End Sub

    Private Sub BindSearchFormConditions()

        ' Both checks guard against selection events that fire while the list is empty or still
        ' being bound.
        If Not lstSearchForms.DataSource Is Nothing AndAlso _
           Not lstSearchForms.SelectedItem Is Nothing Then
            Dim oSearchForm As SearchForm = CType(lstSearchForms.SelectedItem, SearchForm)
            ' A fresh binding list is built from the form's conditions on each call, so the grid
            ' shows the set as it is now.
            SearchFormConditions = oSearchForm.SearchFormConditions.GetNewBindingList
            grdSearchFormConditions.DataSource = SearchFormConditions
        End If

    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Sends every insert, update and delete pending in the shared context in one call.
            ' Errors are shown to the user, not rethrown.
            DataContext.SubmitChanges()

        Catch ex As Exception
            MsgBox("Virhe tietojen tallentamisessa: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class

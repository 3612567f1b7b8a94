' Lets the user pick one or more persons from a grid and hands the choice back through
' TargetObject. The grid is filled either from a caller-supplied list or from a database search on
' the text box. A double-click or Enter in the grid goes through SelectPersonFromGrid and then
' SelectPerson. SelectPerson either sets the Person of a TaskPerson target, or swaps a Person
' target for the first chosen person and closes the form. A DataContext must be set before any
' database search, because its getter throws when it is empty.
Imports CommonLib.Conversions
Imports System.Windows.Forms
Imports System.Data.Linq
Imports ControlLib.DatagridViewController
Imports DatabaseLib.Person

Public Class fChoosePerson
	Inherits Base.fBaseForm
	Implements ControlLib.iSelectionForm

	''' <summary>
	''' Holds the object that receives the selection; its type decides how SelectPerson writes the
	''' result back.
	''' </summary>
	Private m_oTargetObject As Object
	Public Property TargetObject As Object Implements ControlLib.iSelectionForm.TargetObject
		Get
			Return m_oTargetObject
		End Get
		Set(ByVal value As Object)
			m_oTargetObject = value
		End Set
	End Property

	Private m_oDataContext As DatabaseLib.DatabaseDataContext

	''' <summary>
	''' Throws instead of returning Nothing, so a missing context fails at the first search rather
	''' than inside the query.
	''' </summary>
	Public Property DataContext As DatabaseLib.DatabaseDataContext
		Get
			If (m_oDataContext Is Nothing) Then
				Throw New Exception("No datacontext set")
			Else
				Return m_oDataContext
			End If
		End Get
		Set(ByVal value As DatabaseLib.DatabaseDataContext)
			m_oDataContext = value
		End Set
	End Property

	Private m_oMainForm As Base.fBaseForm
	Public Property MainForm() As Base.fBaseForm
		Get
			Return m_oMainForm
		End Get
		Set(ByVal value As Base.fBaseForm)
			m_oMainForm = value
		End Set
	End Property

	''' <summary>
	''' When set, this list replaces the database search entirely, and the search term is ignored.
	''' </summary>
	Private m_oCustomDataSource As CommonLib.SortableBindingList(Of DatabaseLib.Person) = Nothing
	Public Property CustomDataSource As CommonLib.SortableBindingList(Of DatabaseLib.Person)
		Get
			Return m_oCustomDataSource
		End Get
		Set(ByVal value As CommonLib.SortableBindingList(Of DatabaseLib.Person))
			m_oCustomDataSource = value
		End Set
	End Property

	''' <summary>
	''' Set by SelectObjectByText so that the Shown handler moves focus into the grid once the form
	''' is visible.
	''' </summary>
	Private m_bForceFocusOnGrid As Boolean = False
	Public Property ForceFocusOnGrid As Boolean
		Get
			Return m_bForceFocusOnGrid
		End Get
		Set(ByVal value As Boolean)
			m_bForceFocusOnGrid = value
		End Set
	End Property

	Public Sub New(ByRef oTargetObject As Object, ByRef oDataContext As DatabaseLib.DatabaseDataContext)
		TargetObject = oTargetObject
		DataContext = oDataContext

		' Initialize the components.
		InitializeComponent()
	End Sub

	Public Sub New(ByRef oTargetObject As Object, ByRef oDataContext As DatabaseLib.DatabaseDataContext, _
				   ByRef oMainForm As Base.fBaseForm)
		TargetObject = oTargetObject
		DataContext = oDataContext
		MainForm = oMainForm

		' Initialize the components.
		InitializeComponent()
	End Sub

	''' <summary>
	''' Wraps the given list in a SortableBindingList so the grid can sort it; TargetObject stays
	''' Nothing here.
	''' </summary>
	Public Sub New(ByRef oCustomDataSource As List(Of DatabaseLib.Person), strTitle As String, _
				   ByRef oDataContext As DatabaseLib.DatabaseDataContext)
		CustomDataSource = New CommonLib.SortableBindingList(Of DatabaseLib.Person)(oCustomDataSource)
		DataContext = oDataContext
		Me.Text = strTitle

		' Initialize the components.
		InitializeComponent()
	End Sub

	Private Sub fChoose_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If e.KeyCode = Keys.Escape Then
			Close()
		End If
	End Sub

	''' <summary>
	''' Only a custom source is bound on load; a database search waits for the search button or
	''' Enter in the text box.
	''' </summary>
	Private Sub fChoose_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		SetPersonsDatagridView(dgvPersons)
		If (Not CustomDataSource Is Nothing) Then
			BindPersons()
		End If
		FocusToGrid()
	End Sub

	Public Overloads Sub Choose(strTarget As String, Optional strSelectionSuggestion As String = "") Implements ControlLib.iSelectionForm.Choose
		Select Case UCase(strTarget)
			Case "Person"
		End Select

		ShowDialog()
	End Sub

	Public Overloads Sub BindPersons()
		Cursor = Cursors.WaitCursor
		If (CustomDataSource Is Nothing) Then
			' Runs the query at once with ToList, so the grid holds a fixed snapshot; a Nothing
			' search text becomes an empty string.
			dgvPersons.DataSource = DatabaseLib.Person.GetPersonsQueryBySearchTerm(DataContext, ConvStr(txtPersonSearchTerm.Text, "")).ToList
		Else
			dgvPersons.DataSource = CustomDataSource
		End If
		FocusToGrid()
		Cursor = Cursors.Default
	End Sub

	''' <summary>
	''' Puts the first cell of row 0 in edit mode; any exception is swallowed so a focus failure
	''' cannot stop binding, and the cursor is reset.
	''' </summary>
	Private Sub FocusToGrid()
		Try
			If (dgvPersons.Rows.Count > 0) Then
				dgvPersons.Focus()
				dgvPersons.CurrentCell = dgvPersons.Rows(0).Cells(0)
				dgvPersons.BeginEdit(False)
			End If
		Catch ex As Exception
			Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub SelectPersonFromGrid()
		' The type check on the first selected row avoids casting when the grid holds something
		' other than persons.
		If (dgvPersons.SelectedRows.Count > 0) AndAlso (TypeOf (dgvPersons.SelectedRows(0).DataBoundItem) Is DatabaseLib.Person) Then
			Dim lstPersons As New List(Of DatabaseLib.Person)
			For Each oRow As DataGridViewRow In dgvPersons.SelectedRows
				Dim oPerson As DatabaseLib.Person = CType(oRow.DataBoundItem, DatabaseLib.Person)
				lstPersons.Add(oPerson)
			Next

			SelectPerson(lstPersons)
		End If
	End Sub

	''' <summary>
	''' For a TaskPerson target, the person comes from the first selected grid row and lstPersons is
	''' not used. For a Person target, the reference in TargetObject is replaced by the first list
	''' entry, which callers must read back from the property.
	''' </summary>
	Public Sub SelectPerson(ByVal lstPersons As List(Of DatabaseLib.Person))
		If (dgvPersons.SelectedRows.Count > 0) AndAlso (TypeOf (dgvPersons.SelectedRows(0).DataBoundItem) Is DatabaseLib.Person) Then
			Dim oPerson As DatabaseLib.Person = dgvPersons.Rows(dgvPersons.SelectedRows(0).Index).DataBoundItem
			If (Not TargetObject Is Nothing) Then
				If (TypeOf (TargetObject) Is DatabaseLib.TaskPerson) Then
					CType(TargetObject, DatabaseLib.TaskPerson).Person = oPerson
				ElseIf (TypeOf (TargetObject) Is DatabaseLib.Person) Then
					If (lstPersons.Count > 0) Then
						TargetObject = lstPersons.First
						Close()
					End If
				End If
			End If
		End If
	End Sub

	Private Sub dgvPersons_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) _
				Handles dgvPersons.CellDoubleClick
		SelectPersonFromGrid()
	End Sub

	Private Sub dgvPersons_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
		Handles dgvPersons.KeyDown
		If (e.KeyCode = Keys.Enter) Then
			' Moves the current cell back to column 0 of the current row before selecting.
			If (dgvPersons.SelectedRows.Count > 0) AndAlso (TypeOf (dgvPersons.SelectedRows(0).DataBoundItem) Is DatabaseLib.Person) Then
				Dim iRowIndex As Integer = dgvPersons.CurrentRow.Index
				dgvPersons.CurrentCell = dgvPersons.Rows(iRowIndex).Cells(0)
			End If

			SelectPersonFromGrid()

			' Marks the key as handled so the grid does not run its own Enter handling after the
			' selection.
			e.Handled = True
		ElseIf (e.KeyCode = Keys.Escape) Then
			Close()
		End If
	End Sub

	Private Sub btnSearchPersons_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
		Handles btnSearchPersons.Click
		BindPersons()
	End Sub

	Public Sub UpdateParentForm() Implements ControlLib.iSelectionForm.UpdateParentForm
	End Sub

	Private Sub txtPersonSearchTerm_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPersonSearchTerm.KeyDown
		Select Case e.KeyCode
			Case Keys.Down
				dgvPersons.Focus()
				e.Handled = True
		End Select
	End Sub

	Private Sub txtPersonSearchTerm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPersonSearchTerm.KeyPress
		Select Case e.KeyChar
			' Enter in the search box runs the same search as the button.
			Case Chr(13)
				btnSearchPersons_Click(Me, Nothing)
				e.Handled = True
		End Select
	End Sub

	Public Sub SetObjectReference(ByRef oDataContext As System.Data.Linq.DataContext, ByRef oObject As Object) Implements ControlLib.iSelectionForm.SetObjectReference
		TargetObject = oObject
		DataContext = DirectCast(oDataContext, DatabaseLib.DatabaseDataContext)
	End Sub

	''' <summary>
	''' Returns True only when exactly one row matches and it was passed to SelectPerson. For
	''' example, 3 matches focus the grid and return False, and 0 matches return False.
	''' </summary>
	Public Function SelectObjectByText(strEnteredText As String) As Boolean Implements ControlLib.iSelectionForm.SelectObjectByText
		txtPersonSearchTerm.Text = strEnteredText
		ForceFocusOnGrid = True
		BindPersons()
		If (dgvPersons.RowCount > 1) Then
			FocusToGrid()
			Return False
		ElseIf (dgvPersons.RowCount = 1) Then
			Dim lstPersons As New List(Of DatabaseLib.Person)
			lstPersons.Add(dgvPersons.Rows(0).DataBoundItem)
			SelectPerson(lstPersons)
			Return True
		Else
			Return False
		End If
	End Function

	Private Sub fChoosePerson_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
		If (ForceFocusOnGrid) Then
			FocusToGrid()
		End If
	End Sub

End Class

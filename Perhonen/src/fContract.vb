' A Windows form for browsing and editing contract records through a LINQ to SQL data context,
' built on a base main form that supplies the key list, control binding and button handling. On
' load it creates the context, makes each contract load with its customer, fills the key list with
' every contract ID and optionally scrolls to a requested contract. Each key list move then
' fetches that contract and binds it. BindData maps the nullable start and end dates onto date
' pickers and shows the customer's names, and Save copies the pickers back before submitting. New,
' copy, delete and undo keep the key list in step with inserted or removed contracts, and a
' customer is chosen through a picker dialog or by typing a number and pressing Enter.
Imports System.Data.Linq
Imports BaseLinqLib.cLinqDBOperations
Imports BaseLinqLib

Public Class fContract

	Inherits Base.fBaseMainForm
	''' <summary>
	''' Set only by the ID constructor; fContract_Load scrolls the key list to it when it has a
	''' value.
	''' </summary>
	Private m_iEditingContractID As Integer? 'Jos näytetään jokin tietty sopimus

	Public Property EditingContractID As Integer?
		Set(value As Integer?)
			m_iEditingContractID = value
		End Set
		Get
			Return m_iEditingContractID
		End Get
	End Property

	Private Sub MyKeyListIndexChanged() Handles MyBase.KeyListIndexChanged
		Dim oContract As DatabaseLib.Contract

		' A key list value that cannot be converted falls back to 0, and whatever the lookup
		' returns, possibly Nothing, goes straight to BindData.
		oContract = DatabaseLib.Contract.GetRecordByContractID(DataContext, CommonLib.Conversions.ConvInt(Keylist.CurrentValue, 0))
		BindData(oContract)
	End Sub

	Public Overrides Sub BindData(Optional ByVal oDatabaseObject As Object = Nothing)
		Dim oContract As DatabaseLib.Contract

		' Base binding must run first, since DataboundObject is read right after it.
		DatabindControls(Controls, DataContext, oDatabaseObject)
		If DataboundObject IsNot Nothing Then
			oContract = DirectCast(DataboundObject, DatabaseLib.Contract)
			If oContract.ContractDateStart.HasValue Then
				dtContractDateStart.Format = DateTimePickerFormat.Short
				dtContractDateStart.Value = oContract.ContractDateStart.Value
				dtContractDateStart.Checked = True
			Else
				' A single-space custom format makes the picker look blank for a null date, and
				' Checked = False is what btnSave_Click reads to write Nothing back.
				dtContractDateStart.CustomFormat = " "
				dtContractDateStart.Format = DateTimePickerFormat.Custom
				dtContractDateStart.Checked = False
			End If
			If oContract.ContractDateEnd.HasValue Then
				dtContractDateEnd.Format = DateTimePickerFormat.Short
				dtContractDateEnd.Value = oContract.ContractDateEnd.Value
				dtContractDateEnd.Checked = True
			Else
				dtContractDateEnd.CustomFormat = " "
				dtContractDateEnd.Format = DateTimePickerFormat.Custom
				dtContractDateEnd.Checked = False
			End If

			' The customer names come from the contract's Customer rather than from the control
			' binding above.
			RefreshCustomerName()
		End If

	End Sub

	Private Sub mnuClose_Click(sender As Object, e As EventArgs) Handles mnuClose.Click
		Me.Close()
	End Sub

	Public Sub New()

		InitializeComponent()

	End Sub

	Public Sub New(ByVal iContractID As Integer)
		' Tämä kutsu on oliodesignerin vaatima.
		InitializeComponent()

		' Only stored here, because the data context is not created until Load, so scrolling to
		' this contract waits until then.
		EditingContractID = iContractID

	End Sub

	Private Sub fContract_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

		DataContext = DatabaseLib.DatabaseDataContext.GetDatacontext("")

		' näitä lukemia ei tarvita
		' jos haetaan lista alkio kerrallaan
		Dim dl As New DataLoadOptions()
		' Load options are set before any query runs on the new context, because LINQ to SQL
		' rejects a change once the context has run queries.
		dl.LoadWith(Of DatabaseLib.Contract)(Function(r) r.Customer)
		DataContext.LoadOptions = dl

		RefreshKeyList()

		If EditingContractID IsNot Nothing Then
			Keylist.ScrollToValue(EditingContractID)
		End If

	End Sub

	Private Sub RefreshKeyList()
		Dim oKeyList As cKeyList(Of Integer)

		oKeyList = New cKeyList(Of Integer)(DatabaseLib.Contract.GetAllContractIDs(DataContext))
		Me.Keylist.PrimaryKeys = oKeyList.PrimaryKeys
		' The integer IDs are cast to Object for the shared key list control.
		Keylist.Query = From iContractID In oKeyList.Query Select CType(iContractID, Object)
		Keylist.CurrentIndex = oKeyList.CurrentIndex

	End Sub

	Public Overrides Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim bGo As Boolean

		bGo = DeleteConfirmation()

		If bGo Then
			If DataboundObject IsNot Nothing Then
				If TypeOf DataboundObject Is DatabaseLib.Contract Then
					Dim oTarget As DatabaseLib.Contract
					Dim iRemovedContractID As Integer

					oTarget = DirectCast(DataboundObject, DatabaseLib.Contract)
					' The ID is read before the delete so the matching key list entry can still be
					' removed, and DataboundObject is cleared before the base handler runs.
					iRemovedContractID = oTarget.ContractID
					cBaseLinq.Delete(DataContext, oTarget)
					DataboundObject = Nothing
					Keylist.RemoveValue(iRemovedContractID)
				End If
			End If

			MyBase.btnDelete_Click(sender, e)
		End If

	End Sub

	Protected Overrides Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs)
		Dim oContract As DatabaseLib.Contract

		' After the base save, the dates come from each picker's Checked state: an unchecked
		' picker stores Nothing and so erases a saved date.
		MyBase.btnSave_Click(sender, e)

		If TypeOf DataboundObject Is DatabaseLib.Contract Then
			oContract = DirectCast(DataboundObject, DatabaseLib.Contract)

			' Contract
			If dtContractDateStart.Checked Then
				oContract.ContractDateStart = dtContractDateStart.Value
			Else
				oContract.ContractDateStart = Nothing
			End If
			If dtContractDateEnd.Checked Then
				oContract.ContractDateEnd = dtContractDateEnd.Value
			Else
				oContract.ContractDateEnd = Nothing
			End If
			oContract.DoSavingOperations(DataContext)
			DataContext.SubmitChanges()
		End If

	End Sub

	Protected Overrides Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim oContract As DatabaseLib.Contract

		' The contract is created before the base handler, and its ID is added to the key list;
		' btnUndo_Click later drops the last key list index if this insert is still pending.
		oContract = DatabaseLib.Contract.CreateNewContract(DataContext)

		MyBase.btnNew_Click(sender, e)

		Keylist.InsertValue(oContract.ContractID, -1)
		Keylist.ScrollToValue(oContract.ContractID)

		' Marked active before binding so the bound controls show it.
		oContract.ContractIsActive = True

		BindData(oContract)
		If txtContractDescription.CanFocus Then txtContractDescription.Focus()

	End Sub

	Protected Overrides Sub btnNewCopy_Click(sender As Object, e As EventArgs)
		If NewCopyConfirmation() Then
			If DataboundObject IsNot Nothing Then
				If TypeOf DataboundObject Is DatabaseLib.Contract Then
					Dim oContract As DatabaseLib.Contract
					Dim oTarget As DatabaseLib.Contract
					Dim iNewContractID As Integer

					oTarget = DirectCast(DataboundObject, DatabaseLib.Contract)
					' The copy is made through the data context, and its ID is read after the base
					' handler runs.
					oContract = oTarget.Duplicate(DataContext)

					MyBase.btnNewCopy_Click(sender, e)

					iNewContractID = oContract.ContractID
					Keylist.InsertValue(iNewContractID, -1)
					Keylist.ScrollToValue(iNewContractID)

					' kentät vapaaksi kopioinneissa
					txtContractID.ReadOnly = False

					BindData(oContract)
				End If
			End If


		End If

	End Sub

	Protected Overrides Sub btnEdit_Click(sender As Object, e As EventArgs)

		' Entering edit mode switches both pickers to Short format, so a picker left blank for a
		' null date becomes usable again.
		dtContractDateStart.Format = DateTimePickerFormat.Short
		dtContractDateEnd.Format = DateTimePickerFormat.Short

		MyBase.btnEdit_Click(sender, e)
	End Sub


	Protected Overrides Sub EnableControls(oControl As Control, bEnabled As Boolean)
		MyBase.EnableControls(oControl, bEnabled)

		' These menus are turned off while the controls are editable, and back on when editing
		' ends.
		mnuProgram.Enabled = Not bEnabled
		mnuFunctions.Enabled = Not bEnabled
		mnuShow.Enabled = Not bEnabled
	End Sub

	Protected Overrides Sub btnUndo_Click(sender As Object, e As EventArgs)

		' Checked before the base undo, so the test sees the change set as it stood before
		' undoing.
		If cBaseLinq.ChangeSetContainsInsert(Of DatabaseLib.Contract)(DataContext) Then
			Keylist.RemoveIndex(Keylist.GetLastIndex)
		End If

		MyBase.btnUndo_Click(sender, e)

		If TypeOf DataboundObject Is DatabaseLib.Contract Then
			' Editing is ended on the contract and the result submitted right away.
			DirectCast(DataboundObject, DatabaseLib.Contract).EndEditing()
			DataContext.SubmitChanges()
		End If

	End Sub

	Public Sub RefreshDataboundObject()
		Dim oContract As DatabaseLib.Contract

		' The recreated context needs its load options again before the current contract is
		' fetched anew by ID and rebound.
		DataContext = DirectCast(DataContext, DatabaseLib.DatabaseDataContext).RecreateDatacontext(True)

		' näitä lukemia ei tarvita
		' jos haetaan lista alkio kerrallaan
		Dim dl As New DataLoadOptions()
		dl.LoadWith(Of DatabaseLib.Contract)(Function(r) r.Customer)
		DataContext.LoadOptions = dl


		If DataboundObject IsNot Nothing Then
			' päivitetään databoundobjekti datan mahdollisista muutoksista
			oContract = DatabaseLib.Contract.GetRecordByContractID(DataContext, DirectCast(DataboundObject, DatabaseLib.Contract).ContractID)
			BindData(oContract)
		End If
	End Sub

	Public Overrides Sub btnList_Click(sender As System.Object, e As System.EventArgs)
		' ei käytetä tästä ohjelmasta, joten tämä estää valikon näkymisen. (BaseClass enabloi kaikki painikkeet)
	End Sub

	''' <summary>
	''' Left empty, so the search button does nothing on this form.
	''' </summary>
	Protected Overrides Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs)

	End Sub


	Private Sub btnCustomer_Click(sender As Object, e As EventArgs) Handles btnCustomer.Click
		Dim oCustomer As DatabaseLib.Customer
		Dim oSearchCustomer As New DatabaseLib.Customer

		oSearchCustomer.CustomerNumber = -1 ' jotta kaikki asiakkaat näytetään eikä mitään yksittäisiä

		Dim fChooseCustomer As New fChooseCustomer(oSearchCustomer, DataContext, Me)
		fChooseCustomer.ShowDialog()
		' A customer whose number is still negative, such as the -1 search template passed in, is
		' not applied.
		If fChooseCustomer.TargetObject IsNot Nothing AndAlso
			DirectCast(fChooseCustomer.TargetObject, DatabaseLib.Customer).CustomerNumber >= 0 Then
			oCustomer = DirectCast(fChooseCustomer.TargetObject, DatabaseLib.Customer)

			SetCustomerForContract(oCustomer)
		End If

	End Sub

	Private Sub txtCustomerNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCustomerNumber.KeyPress
		Dim oCustomer As DatabaseLib.Customer


		' Enter is acted on only outside Lookup mode; text that cannot be converted becomes 0, and
		' Handled keeps the key from reaching the text box.
		If e.KeyChar = ChrW(Keys.Enter) And FormMode <> enmFormMode.Lookup Then
			oCustomer = DatabaseLib.Customer.GetRecordByCustomerNumber(DataContext, CommonLib.Conversions.ConvInt(txtCustomerNumber.Text, 0))
			If oCustomer IsNot Nothing Then
				SetCustomerForContract(oCustomer)
			Else
				MsgBox("Asiakasta ei löytynyt")
			End If
			e.Handled = True
		End If


	End Sub

	Private Sub SetCustomerForContract(oCustomer As DatabaseLib.Customer)
		If DataboundObject IsNot Nothing AndAlso oCustomer IsNot Nothing Then
			Dim oContract As DatabaseLib.Contract

			oContract = DirectCast(DataboundObject, DatabaseLib.Contract)
			' The number box is cleared after assignment, and the names are refreshed even when
			' nothing was set.
			txtCustomerNumber.Text = ""
			oContract.Customer = oCustomer

		End If
		RefreshCustomerName()

	End Sub

	Private Sub RefreshCustomerName()
		Dim oContract As DatabaseLib.Contract

		' Cleared first, so both boxes stay empty when no contract or no customer is bound.
		txtCustomerName1.Text = ""
		txtCustomerName2.Text = ""
		If DataboundObject IsNot Nothing Then
			oContract = DirectCast(DataboundObject, DatabaseLib.Contract)
			If oContract.Customer IsNot Nothing Then
				txtCustomerName1.Text = oContract.Customer.CustomerName1
				txtCustomerName2.Text = oContract.Customer.CustomerName2
			End If
		End If
	End Sub

	Private Sub mnuShowContractInvoices_Click(sender As Object, e As EventArgs) Handles mnuShowContractInvoices.Click
		Dim oContract As DatabaseLib.Contract
		Dim fContractInvoice As fContractInvoice

		oContract = DirectCast(DataboundObject, DatabaseLib.Contract)
		If oContract Is Nothing Then Return
		' The invoice form gets only the contract's ID and is shown modelessly.
		fContractInvoice = New fContractInvoice(oContract.ContractID)

		fContractInvoice.Show()
	End Sub

End Class

''' <summary>
''' Edits property records on a base main form that supplies the key list, form modes and toolbar
''' buttons. The key list holds property numbers, and moving through it loads the matching record
''' and binds it to the controls. The new, copy, save, undo and delete handlers keep that list in
''' step with the records held in DataContext. A flag that is set when the number is typed in
''' new-record mode makes save replace the key list entry with the saved number.
''' </summary>
Public Class fProperties
  Inherits Base.fBaseMainForm

  Private Sub MyKeyListIndexChanged() Handles MyBase.KeyListIndexChanged
    ' If the current key cannot be converted, ConvInt returns 0 and the lookup uses property
    ' number 0.
    Dim oRec As DatabaseLib.Properties = DatabaseLib.Properties.GetRecordByPropertyNumber(DirectCast(DataContext, DatabaseLib.DatabaseDataContext), CommonLib.Conversions.ConvInt(Keylist.CurrentValue, 0))
    BindData(oRec)
  End Sub

  Public Overrides Sub BindData(Optional ByVal oDatabaseObject As Object = Nothing)
    DatabindControls(Me.Controls, DataContext, oDatabaseObject)

    Dim oRec As DatabaseLib.Properties = DataboundObject
  End Sub

  Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Me.Close()
  End Sub

  ''' <summary>
  ''' The form works on the context that RecreateDatacontext(False) returns for the caller's
  ''' context.
  ''' </summary>
  Public Sub New(ByVal oDataContext As DatabaseLib.DatabaseDataContext)

    ' Tämä kutsu on Windows Form designerille tarpeen.
    InitializeComponent()

    ' Lisää alustukset InitializeComponent()-kutsun jälkeen.
    DataContext = oDataContext.RecreateDatacontext(False)

  End Sub

  Private Sub fProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' The key list is filled before the search and list buttons are hidden.
    RefreshKeyList()
    btnSearch.Visible = False
    btnList.Visible = False
  End Sub

  Private Sub RefreshKeyList()
    Dim oKeys As New BaseLinqLib.cKeyList(Of Integer)(DatabaseLib.Properties.GetAllPropertyNumbers(DataContext))
    Keylist.PrimaryKeys = oKeys.PrimaryKeys
    ' The typed key query is re-projected to Object elements for the form's key list.
    Keylist.Query = From k As Object In oKeys.Query Select k
    Keylist.CurrentIndex = oKeys.CurrentIndex
  End Sub

  Public Overrides Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    If DeleteConfirmation() Then
      If Not DataboundObject Is Nothing AndAlso TypeOf DataboundObject Is DatabaseLib.Properties Then
        Dim oTheRecord As DatabaseLib.Properties = DataboundObject
        ' The number is read before deleting so the key list entry can still be removed
        ' afterwards.
        Dim propertyNumber As Integer = oTheRecord.PropertyNumber
        BaseLinqLib.cBaseLinq.Delete(DataContext, oTheRecord)
        DataboundObject = Nothing
        Me.Keylist.RemoveValue(propertyNumber)
      End If
      ' The base handler runs after any confirmed delete, even when no Properties record is bound.
      MyBase.btnDelete_Click(sender, e)
    End If
  End Sub

  Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)
    MyBase.btnSave_Click(sender, e)
    If TypeOf DataboundObject Is DatabaseLib.Properties Then
      Dim oTheRecord As DatabaseLib.Properties = DataboundObject

      ' The record's own saving operations run after the base save and before changes are
      ' submitted.
      oTheRecord.DoSavingOperations(DataContext)
      DataContext.SubmitChanges()
      ' If the number was typed over in a new record, the key list still holds the generated one.
      ' For example, new creates 42 and the user types 50: 42 is removed at the current index and
      ' 50 is inserted and scrolled to.
      If _bChangedPropertyNumberForNewRecord Then
        Keylist.RemoveIndex(Keylist.CurrentIndex)
        Keylist.InsertValue(oTheRecord.PropertyNumber, -1)
        Keylist.ScrollToValue(oTheRecord.PropertyNumber)
      End If
      ' Clearing the flag here stops later saves of existing records from touching the key list.
      _bChangedPropertyNumberForNewRecord = False
    End If
  End Sub

  Protected Overrides Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Dim oNewRec As DatabaseLib.Properties = DatabaseLib.Properties.CreateNewProperties(DataContext)
    MyBase.btnNew_Click(sender, e)
    ' This entry, inserted with -1, is the one btnUndo removes through GetLastIndex while the
    ' insert is uncommitted.
    Keylist.InsertValue(oNewRec.PropertyNumber, -1)
    Keylist.ScrollToValue(oNewRec.PropertyNumber)
    BindData(oNewRec)
    ' CanFocus guards against focusing a hidden or disabled text box.
    If txtPropertyDescription.CanFocus Then txtPropertyDescription.Focus()
  End Sub

  ''' <summary>
  ''' Set only in NewRecord mode by txtPropertyNumber_TextChanged, and cleared by save and undo.
  ''' </summary>
  Private _bChangedPropertyNumberForNewRecord As Boolean = False

  Protected Overrides Sub btnNewCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    If NewCopyConfirmation() AndAlso TypeOf DataboundObject Is DatabaseLib.Properties Then
      Dim oCurrentRec As DatabaseLib.Properties = DataboundObject
      Dim oNewRec As DatabaseLib.Properties = oCurrentRec.Duplicate(DataContext)
      MyBase.btnNewCopy_Click(sender, e)
      Keylist.InsertValue(oNewRec.PropertyNumber, -1)
      Keylist.ScrollToValue(oNewRec.PropertyNumber)
      BindData(oNewRec)
    End If
  End Sub

  Protected Overrides Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    If TypeOf DataboundObject Is DatabaseLib.Properties Then
      ' When StartEditing returns False nothing changes. Otherwise the record is reloaded from a
      ' fresh context before the base handler enters edit mode.
      If DirectCast(DataboundObject, DatabaseLib.Properties).StartEditing(False) Then
        RefreshDataboundObject()
        MyBase.btnEdit_Click(sender, e)
      End If
    End If
  End Sub

  Protected Overloads Overrides Sub EnableControls(ByVal oControl As Windows.Forms.Control, ByVal bEnabled As Boolean)
    MyBase.EnableControls(oControl, bEnabled)
    ' The functions menu is usable only while the controls are disabled.
    mnuFunctions.Enabled = Not bEnabled
  End Sub

  Protected Overrides Sub btnUndo_Click(sender As Object, e As EventArgs)
    ' An uncommitted Properties insert means new or copy added the last key list entry, so that
    ' entry is dropped.
    If BaseLinqLib.cBaseLinq.ChangeSetContainsInsert(Of DatabaseLib.Properties)(DataContext) Then Keylist.RemoveIndex(Keylist.GetLastIndex)
    MyBase.btnUndo_Click(sender, e)
    If TypeOf DataboundObject Is DatabaseLib.Properties Then
      DirectCast(DataboundObject, DatabaseLib.Properties).EndEditing()
      DataContext.SubmitChanges()
    End If
    _bChangedPropertyNumberForNewRecord = False
  End Sub

  ''' <summary>
  ''' Replaces the context with RecreateDatacontext(True) and fetches the bound record again by its
  ''' number, so the controls show rows from the new context.
  ''' </summary>
  Public Sub RefreshDataboundObject()
    'Voidaan kutsua kun ei voida olla varmoja siitä ovatko jotkut databasen oliot ns. stale.
    DataContext = DirectCast(DataContext, DatabaseLib.DatabaseDataContext).RecreateDatacontext(True)
    If Not DataboundObject Is Nothing Then
      Dim oRec As DatabaseLib.Properties = DatabaseLib.Properties.GetRecordByPropertyNumber(DirectCast(DataContext, DatabaseLib.DatabaseDataContext), DirectCast(DataboundObject, DatabaseLib.Properties).PropertyNumber)
      BindData(oRec)
    End If
  End Sub

  Private Sub txtPropertyNumber_TextChanged(sender As Object, e As EventArgs) Handles txtPropertyNumber.TextChanged
    If FormMode = enmFormMode.NewRecord Then
      _bChangedPropertyNumberForNewRecord = True
    End If
  End Sub
End Class

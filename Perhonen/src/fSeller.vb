' Shows and edits seller records one at a time, stepping through a key list of seller numbers. On
' load the form opens a data context and fills the key list from it. Each change of key list
' position fetches the seller for the current number and binds it to the controls. The new, copy,
' edit, save, undo and delete handlers wrap the base handlers with seller work and keep the key
' list in step with added or removed numbers. Editing first claims the record with StartEditing;
' undo ends that claim and submits it.
Imports BaseLinqLib
Imports DatabaseLib
Imports Base
Imports CommonLib
Imports TranslationLib

Public Class fSeller

    Private Sub MyKeyListIndexChanged() Handles MyBase.KeyListIndexChanged

        ' The current key converts to an integer, with 0 used when conversion fails.
        BindData(Seller.GetRecordBySellerNumber(CType(DataContext, DatabaseDataContext), Conversions.ConvInt(Keylist.CurrentValue, 0)))
    End Sub

    Public Overrides Sub BindData(Optional ByVal oDatabaseObject As Object = Nothing)

        ' Controls are bound first, so DataboundObject below is the object just bound.
        Me.DatabindControls(Me.Controls, DataContext, oDatabaseObject)
        If Not DataboundObject Is Nothing Then

            Dim oData As Seller = DataboundObject
            If oData.SellerSince.HasValue Then

                dtSellerSince.Format = DateTimePickerFormat.Short
            Else

                ' A picker cannot hold no date, so a single-space custom format makes it look
                ' blank for a new record without a start date; other modes show a short date.
                If FormMode = enmFormMode.NewRecord Then

                    dtSellerSince.CustomFormat = " "
                    dtSellerSince.Format = DateTimePickerFormat.Custom
                Else

                    dtSellerSince.Format = DateTimePickerFormat.Short
                End If
            End If
        End If
    End Sub

    Private Sub mnuAboutProgram_Click(sender As Object, e As EventArgs)

        Dim oDialog As New fAboutProgram
        oDialog.ShowDialog()
    End Sub

    Private Sub mnuSettings_Click(sender As Object, e As EventArgs)

        Dim oDialog As New fSettings(DataContext)
        oDialog.ShowDialog()
    End Sub

    Private Sub mnuCloseProgram_Click(sender As Object, e As EventArgs) Handles mnuClose.Click

        Me.Close()
    End Sub

    Private Sub fSeller_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The context must exist before the key list is filled, since seller numbers are read
        ' through it.
        DataContext = DatabaseDataContext.GetDatacontext("")
        Dim oKeyList As New cKeyList(Of Integer)(Seller.GetAllSellerNumbers(DataContext))
        Keylist.PrimaryKeys = oKeyList.PrimaryKeys
        Keylist.CurrentIndex = oKeyList.CurrentIndex

        btnList.Visible = False
    End Sub

    Public Overrides Sub btnDelete_Click(sender As System.Object, e As System.EventArgs)

        If DeleteConfirmation() Then

            If DataboundObject IsNot Nothing AndAlso TypeOf DataboundObject Is DatabaseLib.Seller Then

                Dim oData As DatabaseLib.Seller = DataboundObject
                ' The number is kept before the delete and the clearing of DataboundObject, so the
                ' key list can still drop it afterwards.
                Dim iCustomerNumber As Integer = oData.SellerNumber
                cBaseLinq.Delete(DataContext, oData)
                DataboundObject = Nothing
                Keylist.RemoveValue(iCustomerNumber)
            End If
            MyBase.btnDelete_Click(sender, e)
        End If
    End Sub

    Protected Overrides Sub btnNew_Click(sender As System.Object, e As System.EventArgs)

        Dim oData As DatabaseLib.Seller = DatabaseLib.Seller.CreateNewSeller(DataContext)
        MyBase.btnNew_Click(sender, e)
        ' The new number is added to the key list and scrolled to, so the list's current position
        ' matches the record bound next.
        Keylist.InsertValue(oData.SellerNumber, -1)
        Keylist.ScrollToValue(oData.SellerNumber)
        BindData(oData)
        If txtSellerName1.CanFocus Then txtSellerName1.Focus()
    End Sub

    Protected Overrides Sub btnSave_Click(sender As System.Object, e As System.EventArgs)

        MyBase.btnSave_Click(sender, e)
        If TypeOf DataboundObject Is DatabaseLib.Seller Then

            Dim oData As DatabaseLib.Seller = DataboundObject
            ' After the base save, the seller's after-saving work runs and a second SubmitChanges
            ' stores what it changed.
            oData.DoAfterSavingEvents(DataContext)
            Me.DataContext.SubmitChanges()
        End If
    End Sub

    Protected Overrides Sub btnNewCopy_Click(sender As System.Object, e As System.EventArgs)

        If NewCopyConfirmation() Then

            If TypeOf DataboundObject Is DatabaseLib.Seller Then

                Dim oData As DatabaseLib.Seller = CType(DataboundObject, DatabaseLib.Seller).Duplicate(DataContext)
                MyBase.btnNewCopy_Click(sender, e)
                Keylist.InsertValue(oData.SellerNumber, -1)
                Keylist.ScrollToValue(oData.SellerNumber)
                BindData(oData)
            End If
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblCompanyVatRegistrationNumber.LinkClicked

        OpenWithDefaultProgram("http://www.ytj.fi/yrityshaku.aspx?path=1547;1631;1678&kielikoodi=1")
    End Sub

    Protected Overrides Sub btnEdit_Click(sender As System.Object, e As System.EventArgs)

        If TypeOf DataboundObject Is DatabaseLib.Seller Then

            ' When StartEditing(False) fails, a fresh copy supplies EditUser and EditDateTime for
            ' a conflict dialog; choosing OK retries with StartEditing(True).
            If CType(DataboundObject, DatabaseLib.Seller).StartEditing(False) Then

                ' Rebinding from a new context makes the form edit the stored values rather than
                ' cached ones.
                RefreshDataboundObject()
                MyBase.btnEdit_Click(sender, e)
            Else

                Dim oFreshData As DatabaseLib.Seller = CType(DataboundObject, DatabaseLib.Seller).GetFreshObject()
                If oFreshData IsNot Nothing Then

                    Dim oDialog As New fEditConflict(oFreshData.EditUser, oFreshData.EditDateTime.GetValueOrDefault())
                    If oDialog.ShowDialog() = DialogResult.OK Then

                        If CType(DataboundObject, DatabaseLib.Seller).StartEditing(True) Then

                            RefreshDataboundObject()
                            MyBase.btnEdit_Click(sender, e)
                        End If
                    End If
                    ' The dialog is disposed whatever the user chose.
                    oDialog.Dispose()
                End If
            End If
            ' Restores a visible date in case the picker was blanked for a new record.
            dtSellerSince.Format = DateTimePickerFormat.Short
        End If
    End Sub

    Protected Overrides Sub btnUndo_Click(sender As System.Object, e As System.EventArgs)

        ' A pending seller insert means the last key list index is dropped before the base undo
        ' runs.
        If cBaseLinq.ChangeSetContainsInsert(Of DatabaseLib.Seller)(DataContext) Then

            Keylist.RemoveIndex(Keylist.GetLastIndex)
        End If
        MyBase.btnUndo_Click(sender, e)
        If TypeOf DataboundObject Is Seller Then

            ' EndEditing releases the editing claim, and SubmitChanges stores that release.
            CType(DataboundObject, Seller).EndEditing()
            DataContext.SubmitChanges()
        End If
    End Sub

    Public Sub RefreshDataboundObject()

        ' The recreated context replaces DataContext, so every later handler works against it.
        DataContext = CType(DataContext, DatabaseDataContext).RecreateDatacontext(True)
        If DataboundObject IsNot Nothing Then

            BindData(Seller.GetRecordBySellerNumber(CType(DataContext, DatabaseDataContext), CType(DataboundObject, Seller).SellerNumber))
        End If
    End Sub

    Protected Overrides Sub btnSearch_Click(sender As System.Object, e As System.EventArgs)

        ' The search dialog receives the key list, so it can work with the form's key list
        ' directly.
        Dim oDialog As New fSearchSeller(DataContext, Keylist)
        oDialog.ShowDialog()
        MyBase.btnSearch_Click(sender, e)
    End Sub

End Class

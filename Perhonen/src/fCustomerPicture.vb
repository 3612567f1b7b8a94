' Form for browsing, adding, editing and deleting the picture records of one customer, with the
' current image shown in PictureBox1. It works through its own recreated data context. Load fills
' the key list with the customer's picture IDs, and each move in that list fetches the matching
' record and passes it to BindData. New adds a record to the customer's picture collection and
' opens a file dialog at once. The chosen file's bytes go into the record, and Save submits them.
Imports CommonLib.Conversions
Imports BaseLinqLib
Imports DatabaseLib
Imports System.Data.Linq
Imports Base
Imports CommonLib.Common
Imports System.IO

Public Class fCustomerPicture

    Private m_oCustomerEdit As Customer
    Public Property CustomerEdit() As Customer
        Get
            Return m_oCustomerEdit
        End Get
        Set(ByVal value As Customer)
            m_oCustomerEdit = value
        End Set
    End Property
    ''' <summary>
    ''' Runs when the key list position changes. The current key is converted to an integer, with 0
    ''' as the fallback, and the record found is bound, so the form's data follows the list.
    ''' </summary>
    Private Sub MyKeyListIndexChanged() Handles MyBase.KeyListIndexChanged
        Dim oCustomerPicture As CUSTOMERPICTURE
        oCustomerPicture = CUSTOMERPICTURE.GetRecordByCustomerPictureID( _
            CType(DataContext, DatabaseDataContext), _
            ConvInt(Keylist.CurrentValue(), 0) _
        )
        BindData(oCustomerPicture)
    End Sub
    ''' <summary>
    ''' The customer is re-read by its number through the form's own data context rather than using
    ''' the passed object, so CustomerEdit and the picture records added to its collection are
    ''' tracked by the same context.
    ''' </summary>
    Public Sub New(ByVal oCustomer As Customer, ByVal oDataContext As DatabaseDataContext)
        InitializeComponent()
        MyBase.DataContext = oDataContext.RecreateDatacontext(False)
        Me.CustomerEdit = Customer.GetRecordByCustomerNumber(CType(MyBase.DataContext, DatabaseDataContext), oCustomer.CustomerNumber)
    End Sub
    ''' <summary>
    ''' The image is cleared after the base binding, so a record without a picture, or no bound
    ''' record at all, leaves the box empty instead of showing the previous image. Stored bytes are
    ''' copied to an array and decoded through a MemoryStream.
    ''' </summary>
    Public Overrides Sub BindData(Optional ByVal oDatabaseObject As Object = Nothing)
        DatabindControls(Me.Controls, DataContext, oDatabaseObject)

        PictureBox1.Image = Nothing
        If DataboundObject IsNot Nothing Then
            Dim oCustomerPicture As CUSTOMERPICTURE = DataboundObject

            If oCustomerPicture.CustomerPicture IsNot Nothing Then
                Dim ms As New MemoryStream(oCustomerPicture.CustomerPicture.ToArray())
                PictureBox1.Image = Image.FromStream(ms)

            End If

        End If

    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()

    End Sub
    ''' <summary>
    ''' Leaves CustomerEdit unset. It must be assigned before the form loads, because Load builds
    ''' the key list from CustomerEdit.CustomerNumber.
    ''' </summary>
    Public Sub New(ByVal oDataContext As DatabaseDataContext)
        InitializeComponent()
        MyBase.DataContext = oDataContext.RecreateDatacontext(False)

    End Sub

    Private Sub CustomerPicture_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        RefreshKeyList()

        btnSearch.Visible = False
        btnList.Visible = False
        btnNewCopy.Visible = False
        ' The window title gets the login server and database names appended.
        Me.Text = Me.Text & " - " & LoginSqlServer & " - " & LoginDatabase

    End Sub
    ''' <summary>
    ''' Builds the key list from the IDs of the current customer's pictures, copying the keys, query
    ''' and current index of a temporary cKeyList into the form's Keylist.
    ''' </summary>
    Private Sub RefreshKeyList()

        Dim oKeyList As New cKeyList(Of Integer)(CUSTOMERPICTURE.GetAllCustomerPictureIDs(CType(DataContext, DatabaseDataContext), CustomerEdit.CustomerNumber))

        Keylist.PrimaryKeys = oKeyList.PrimaryKeys
        Keylist.Query = From tKey As Object In oKeyList.Query Select tKey
        Keylist.CurrentIndex = oKeyList.CurrentIndex

    End Sub
    ''' <summary>
    ''' Nothing is deleted unless the user confirms. The ID is read before deletion so it can be
    ''' removed from the key list afterwards. DataboundObject is cleared so the form no longer
    ''' refers to the deleted record.
    ''' </summary>
    Public Overrides Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If DeleteConfirmation() Then

            If DataboundObject IsNot Nothing AndAlso TypeOf DataboundObject Is CUSTOMERPICTURE Then
                Dim oCustomerPicture As CUSTOMERPICTURE = DataboundObject
                Dim CUSTOMERPICTUREID As Integer
                CUSTOMERPICTUREID = oCustomerPicture.CustomerPictureID
                cBaseLinq.Delete(DataContext, oCustomerPicture)
                DataboundObject = Nothing
                Keylist.RemoveValue(CUSTOMERPICTUREID)
            End If
            MyBase.btnDelete_Click(sender, e)

        End If

    End Sub
    ''' <summary>
    ''' Base save runs first. Pending changes are then submitted only when a picture record is
    ''' bound.
    ''' </summary>
    Protected Overrides Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.btnSave_Click(sender, e)

        If TypeOf DataboundObject Is CUSTOMERPICTURE Then
            Dim oCustomerPicture As CUSTOMERPICTURE = DataboundObject

            Me.DataContext.SubmitChanges()
        End If

    End Sub
    ''' <summary>
    ''' The new record is attached to the customer and queued for insert before base New runs. Its
    ''' ID is then added to the key list and scrolled to, the record is bound, and the file dialog
    ''' opens so the new record gets its image immediately.
    ''' </summary>
    Protected Overrides Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim oCustomerPicture As New CUSTOMERPICTURE()
        CustomerEdit.CustomerPictures.Add(oCustomerPicture)
        BaseLinqLib.cBaseLinq.Insert(DataContext, oCustomerPicture)
        MyBase.btnNew_Click(sender, e)
        Keylist.InsertValue(oCustomerPicture.CustomerPictureID, -1)
        Keylist.ScrollToValue(oCustomerPicture.CustomerPictureID)
        BindData(oCustomerPicture)
        btnChoose_Click(Me, Nothing)

    End Sub
    Protected Overrides Sub btnNewCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Acts only when a picture is bound. If StartEditing(False) returns True, the data context is
    ''' recreated and the record reloaded before base edit handling. Otherwise base edit runs on the
    ''' current object.
    ''' </summary>
    Protected Overrides Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf DataboundObject Is CUSTOMERPICTURE Then
            If CType(DataboundObject, cBaseLinq).StartEditing(False) Then
                RefreshDataboundObject()
                MyBase.btnEdit_Click(sender, e)
            Else
                MyBase.btnEdit_Click(sender, e)
            End If
        End If
    End Sub
    Protected Overrides Sub EnableControls(ByVal oControl As Control, ByVal bEnabled As Boolean)
        MyBase.EnableControls(oControl, bEnabled)

    End Sub
    ''' <summary>
    ''' If the pending change set holds an inserted picture, the last key list entry is removed
    ''' before base undo. Afterwards any bound picture's changes are submitted and the record is
    ''' rebound.
    ''' </summary>
    Protected Overrides Sub btnUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If cBaseLinq.ChangeSetContainsInsert(Of CUSTOMERPICTURE)(DataContext) Then
            Keylist.RemoveIndex(Keylist.GetLastIndex)
        End If

        MyBase.btnUndo_Click(sender, e)
        If TypeOf DataboundObject Is CUSTOMERPICTURE Then
            Me.DataContext.SubmitChanges()
            BindData(DataboundObject)
        End If

    End Sub
    ''' <summary>
    ''' Swaps in a context from RecreateDatacontext(True) and reloads the bound record by its ID
    ''' from it, so the form shows the values read afresh. Nothing is reloaded when no record is
    ''' bound.
    ''' </summary>
    Public Sub RefreshDataboundObject()

        DataContext = CType(DataContext, DatabaseDataContext).RecreateDatacontext(True)
        If DataboundObject IsNot Nothing Then
            Dim oCustomerPicture As CUSTOMERPICTURE
            oCustomerPicture = CUSTOMERPICTURE.GetRecordByCustomerPictureID( _
                CType(DataContext, DatabaseDataContext), _
                CType(DataboundObject, CUSTOMERPICTURE).CustomerPictureID _
            )
            BindData(oCustomerPicture)
        End If

    End Sub
    Public Overrides Sub btnList_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.ListForm IsNot Nothing Then
            If Not CType(Me.ListForm, Control).IsDisposed Then
            End If
        End If
        MyBase.btnList_Click(sender, e)

    End Sub
    Protected Overrides Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.btnSearch_Click(sender, e)

    End Sub
    ''' <summary>
    ''' The picked file is shown in the picture box, and its raw bytes are stored on the bound
    ''' record, to be written when Save submits changes. Cancel leaves everything unchanged. Any
    ''' exception while loading or reading is shown in a message box instead of propagating.
    ''' </summary>
    Private Sub btnChoose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChoose.Click

        Try
            Dim MyFileDialog As New OpenFileDialog()
            MyFileDialog.Multiselect = False
            ' The filter limits the dialog to bmp, jpg, gif and png files.
            MyFileDialog.Filter = "Kuvat|*.bmp;*.jpg;*.gif;*.png"
            MyFileDialog.CheckFileExists = True
            If MyFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim sPathTmp As String = MyFileDialog.FileName.ToString

                PictureBox1.Load(sPathTmp)
                Dim oCustomerPicture As CUSTOMERPICTURE = DataboundObject
                If oCustomerPicture IsNot Nothing Then
                    oCustomerPicture.CustomerPicture = File.ReadAllBytes(sPathTmp)
                End If
            End If
        Catch ex As Exception
            MsgBox("Virhe tiedoston avaamisessa: " & ex.Message)
        End Try

    End Sub

End Class

Imports Base.CommonLib.Conversions
Imports System.Windows.Forms
Imports BaseLinqLib
Imports Base.DatabaseLib
Imports Base.CommonLib
Imports System.Linq


''' <summary>
''' Shows a list of imported objects in a grid so the user can accept or reject them as a dialog.
''' Either constructor wraps the caller's list in a SortableBindingList, and the second also stores
''' the import format fields. On Load the grid is bound to that list, and every column whose name
''' matches no import format field name (ignoring case) is hidden. OK and Cancel only set
''' DialogResult, which closes a modal dialog and tells the caller which button was used.
''' </summary>
Public Class fBasePreview

#Region " Member Variables "
    Private m_oDataContext As DatabaseDataContext
    Private m_lstImportedObjects As New SortableBindingList(Of Object)
    Private m_lstImportFormatFields As New List(Of ImportFormatField)
#End Region

#Region " Properties "
    Public Property DataContext() As DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(value As DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Public Property ImportedObjects() As SortableBindingList(Of Object)
        Get
            Return m_lstImportedObjects
        End Get
        Set(value As SortableBindingList(Of Object))
            m_lstImportedObjects = value
        End Set
    End Property

    Public Property ImportFormatFields() As List(Of ImportFormatField)
        Get
            Return m_lstImportFormatFields
        End Get
        Set(value As List(Of ImportFormatField))
            m_lstImportFormatFields = value
        End Set
    End Property

#End Region

#Region " Constructor "
    ''' <summary>
    ''' ImportFormatFields keeps its empty initial list here, so Load hides no columns and every
    ''' property of the imported objects stays visible.
    ''' </summary>
    Public Sub New(ByRef lstImportedObjects As List(Of Object), ByRef oDataContext As DatabaseLib.DatabaseDataContext)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The grid binds to this sortable wrapper rather than to the plain List, which is what
        ' lets the user sort the preview.
        Me.ImportedObjects = New SortableBindingList(Of Object)(lstImportedObjects)

        Me.DataContext = oDataContext
    End Sub

    Public Sub New(ByRef lstImportedObjects As List(Of Object), ByRef oDataContext As DatabaseLib.DatabaseDataContext, lstImportFormatFields As List(Of DatabaseLib.ImportFormatField))
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.ImportedObjects = New SortableBindingList(Of Object)(lstImportedObjects)

        Me.DataContext = oDataContext
        Me.ImportFormatFields = lstImportFormatFields
    End Sub
#End Region

    Private Sub fBasePreview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The data source must be set before the loop below, because the hiding logic walks the
        ' columns the grid has after binding.
        grdImportedObjects.DataSource = ImportedObjects

        ' Hide columns that are not defined in import format
        If Not Me.ImportFormatFields Is Nothing AndAlso Me.ImportFormatFields.Count > 0 Then
            For Each oColumn As DataGridViewColumn In grdImportedObjects.Columns
                ' Names are compared after ConvStr and ToLower, so a field named "CustomerName"
                ' keeps a column named "customername" visible, and a Nothing name compares as an
                ' empty string.
                If (From f In Me.ImportFormatFields
                   Where ConvStr(f.ImportFormatFieldName, "").ToLower = ConvStr(oColumn.Name, "").ToLower).Count = 0 Then
                    oColumn.Visible = False
                End If
            Next
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' On a form shown with ShowDialog, setting DialogResult closes the form and returns this
        ' value to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class

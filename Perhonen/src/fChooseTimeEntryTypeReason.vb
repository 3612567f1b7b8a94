''' <summary>
''' Lets the user pick one time entry type reason and exposes its ID. The constructor gets a data
''' context from GetDatacontext(""). Load formats the grid and binds it to a sortable list built
''' from that context's reasons. OK, or any key press in the grid, stores the first selected row's
''' ID and sets DialogResult to OK. Cancel resets the ID to 0 and sets Cancel, so callers should
''' read TimeEntryTypeReasonID only after an OK result.
''' </summary>
Public Class fChooseTimeEntryTypeReason
    ''' <summary>
    ''' 0 means nothing was chosen or the dialog was cancelled.
    ''' </summary>
    Private m_iTimeEntryTypeReasonID As Integer = 0
    Private m_oDataContext As DatabaseLib.DatabaseDataContext
    Private m_lstTimeEntryTypeReasons As CommonLib.SortableBindingList(Of DatabaseLib.TimeEntryTypeReason)
    Public Property TimeEntryTypeReasonID() As Integer

        Get
            Return m_iTimeEntryTypeReasonID
        End Get
        Set(ByVal value As Integer)
            m_iTimeEntryTypeReasonID = value
        End Set
    End Property
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Me.DataContext = DatabaseLib.DatabaseDataContext.GetDatacontext("")


    End Sub

    Public Property DataContext() As DatabaseLib.DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As DatabaseLib.DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property
    Public Property TimeEntryTypeReasons() As CommonLib.SortableBindingList(Of DatabaseLib.TimeEntryTypeReason)
        Get
            Return m_lstTimeEntryTypeReasons
        End Get
        Set(ByVal value As CommonLib.SortableBindingList(Of DatabaseLib.TimeEntryTypeReason))
            m_lstTimeEntryTypeReasons = value
        End Set
    End Property
    Private Sub BindGrid()
        ' The list is rebuilt on each call from the table's binding list, so it reflects the
        ' reasons the context currently holds.
        TimeEntryTypeReasons = New CommonLib.SortableBindingList(Of DatabaseLib.TimeEntryTypeReason)(Me.DataContext.TimeEntryTypeReasons.GetNewBindingList)
        Me.grdTimeEntryTypeReasons.DataSource = Me.TimeEntryTypeReasons
    End Sub

    Private Sub fTags_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ControlLib.DatagridViewController.SetTimeEntryTypeReasonsDatagridView(Me.grdTimeEntryTypeReasons, True)
        BindGrid()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' With no selected row, SelectedRows(0) throws. The exception is swallowed, so
            ' DialogResult is not set to OK here and the ID keeps its previous value.
            GetSelectedTimeEntryReason()
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            Return
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_iTimeEntryTypeReasonID = 0
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Any key, not only Enter, confirms the current selection. Passing Nothing as the event
    ''' arguments is harmless because btnOK_Click does not read them.
    ''' </summary>
    Private Sub grdTimeEntryTypeReasons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdTimeEntryTypeReasons.KeyPress
        btnOK_Click(Me, Nothing)
    End Sub
    Private Sub GetSelectedTimeEntryReason()
        ' CType throws if the bound item is not a TimeEntryTypeReason. btnOK_Click catches that
        ' exception just as it does an empty selection.
        m_iTimeEntryTypeReasonID = CType(grdTimeEntryTypeReasons.SelectedRows(0).DataBoundItem, DatabaseLib.TimeEntryTypeReason).TimeEntryTypeReasonID


    End Sub
End Class

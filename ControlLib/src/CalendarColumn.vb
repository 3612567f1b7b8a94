''' <summary>
''' Provides a DataGridView column whose cells hold dates that may be empty, edited with a
''' DateTimePicker that shows a check box. CalendarColumn installs a CalendarCell as its template,
''' and the grid creates the CalendarEditingControl named by EditType when editing starts.
''' InitializeEditingControl loads the cell value into the picker and uses the unchecked state to
''' stand for no date. As the user changes the date, the control marks the grid's current cell
''' dirty. On commit, SetValue stores either the date or an empty Nullable(Of DateTime), depending
''' on the check box.
''' </summary>
Public Class CalendarColumn
    Inherits DataGridViewColumn

    Public Sub New()
        MyBase.New(New CalendarCell())
    End Sub
    ''' <summary>
    ''' The format string becomes the template cell's Style.Format, which affects only how the grid
    ''' displays the value; the picker always uses DateTimePickerFormat.Short.
    ''' </summary>
    Public Sub New(Optional strDateFormat As String = "d")
        MyBase.New(New CalendarCell(strDateFormat))
    End Sub

    Public Overrides Property CellTemplate As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            ' Nothing is accepted so the template can be cleared. Any other cell type is rejected
            ' because editing relies on CalendarCell's EditType and SetValue.
            If value IsNot Nothing AndAlso Not GetType(CalendarCell).IsAssignableFrom(value.GetType()) Then
                Throw New InvalidCastException("Must be a CalendarCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only when a caller attaches it to a grid's
    ''' CellLeave event. Selecting the editing panel takes focus away from the DateTimePicker while
    ''' it is still the editing control.
    ''' </summary>
    Public Shared Sub dgv_CellLeave(sender As Object, e As DataGridViewCellEventArgs)
        With CType(sender, DataGridView)
            If TypeOf .EditingControl Is CalendarEditingControl Then
                .EditingPanel.Select()
            End If
        End With
    End Sub
End Class

Public Class CalendarCell
    Inherits DataGridViewTextBoxCell

    Public Sub New()
        Me.Style.Format = "d"
    End Sub

    Public Sub New(Optional strDateFormat As String = "d")
        Me.Style.Format = strDateFormat
    End Sub

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        ' The base call has already attached the grid's editing control, and this cast assumes it
        ' is the CalendarEditingControl named by EditType.
        Dim ctl As CalendarEditingControl = CType(DataGridView.EditingControl, CalendarEditingControl)
        ctl.ShowCheckBox = True
        ' A Nothing value is shown as today's date with the check box cleared, so an empty cell
        ' stays empty unless the user ticks the box; SetValue reads the same Checked flag when
        ' storing.
        If (Me.Value IsNot Nothing) Then
            ctl.Value = CDate(Me.Value)
        Else
            ctl.Value = Now()
            ctl.Checked = False
        End If
    End Sub

    Public Overrides ReadOnly Property EditType() As Type
        Get
            ' Return the type of the editing control that CalendarCell uses.
            Return GetType(CalendarEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType As Type
        Get
            Return GetType(DateTime)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The check box decides the stored value only while a CalendarEditingControl is active.
    ''' Checked stores the incoming value, and unchecked stores an empty Nullable, which boxes to
    ''' Nothing. Values set with no editing control pass through unchanged.
    ''' </summary>
    Protected Overrides Function SetValue(ByVal rowIndex As Integer, ByVal value As Object) As Boolean
        ' to make sure a proper null date value is retained
        If ((Me.DataGridView IsNot Nothing) AndAlso (Me.DataGridView.EditingControl IsNot Nothing)) AndAlso (TypeOf Me.DataGridView.EditingControl Is CalendarEditingControl) Then
            Dim ctl As CalendarEditingControl = CType(Me.DataGridView.EditingControl, CalendarEditingControl)
            If (ctl.Checked) Then
                Return MyBase.SetValue(rowIndex, value)
            Else
                Dim cdt As Nullable(Of DateTime)
                Return MyBase.SetValue(rowIndex, cdt)
            End If
        Else
            Return MyBase.SetValue(rowIndex, value)
        End If
    End Function
End Class

Class CalendarEditingControl
    Inherits DateTimePicker
    Implements IDataGridViewEditingControl

    Private dataGridViewControl As DataGridView
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer

    Public Sub New()
        Me.Format = DateTimePickerFormat.Short
    End Sub

    Public Property EditingControlFormattedValue() As Object Implements _
    IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            ' The text uses the current culture's short date pattern and ignores the check box, so
            ' an unchecked picker still reports its date here.
            Return Me.Value.ToShortDateString
        End Get
        Set(ByVal value As Object)
            ' Only strings are parsed and other types are ignored; a string that DateTime.Parse
            ' cannot read throws FormatException.
            If TypeOf value Is String Then
                Me.Value = DateTime.Parse(CType(value, String))
            End If
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As _
    DataGridViewDataErrorContexts) As Object _
    Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Value.ToShortDateString
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As _
    DataGridViewCellStyle) Implements _
    IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Font = dataGridViewCellStyle.Font
        Me.CalendarForeColor = dataGridViewCellStyle.ForeColor
        Me.CalendarMonthBackground = dataGridViewCellStyle.BackColor
    End Sub

    Public Property EditingControlRowIndex() As Integer _
    Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(ByVal value As Integer)
            rowIndexNum = value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal key As Keys, _
    ByVal dataGridViewWantsInputKey As Boolean) As Boolean _
    Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Let the DateTimePicker handle the keys listed.
        Select Case key And Keys.KeyCode
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
            Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
    Implements IDataGridViewEditingControl.PrepareEditingControlForEdit

        ' No preparation needs to be done.
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As _
    Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As DataGridView _
    Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(ByVal value As DataGridView)
            dataGridViewControl = value
        End Set
    End Property
    Public Property EditingControlValueChanged() As Boolean _
    Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(ByVal value As Boolean)
            valueIsChanged = value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor _
    Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
        ' Notify the DataGridView that the contents of the cell
        ' have changed.
        valueIsChanged = True
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(eventargs)
    End Sub
End Class

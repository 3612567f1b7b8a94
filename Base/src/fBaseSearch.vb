Imports Base.CommonLib.Conversions
Imports System.Windows.Forms
Imports BaseLinqLib
Imports Base.DatabaseLib
Imports Base.CommonLib
Imports System.Linq


''' <summary>
''' Builds a search dialog whose condition controls are defined in the database and looked up by the
''' form's Name. Load calls ShowSearchConditions, which creates one set of controls per visible
''' condition in the panel and records them in m_oConditionControls. Each control carries its
''' SearchFormCondition in Tag. GenerateSQLWhereClause later walks that collection, reads each
''' control's value and passes it with the condition's fields to
''' SearchFormConditionField.AppendCombinedSQLClause. DataContext must be set before Load, because
''' both steps query through it. OK and Enter call the overridable Search, which does nothing here.
''' ProcessWhereClause is a shared helper that turns a comma-separated list of values and ranges
''' into one SQL condition.
''' </summary>
Public Class fBaseSearch

#Region " Member Variables "
    ''' <summary>
    ''' A 1-based VB Collection holding the controls in creation order, where a date condition
    ''' contributes two consecutive DateTimePickers (from and to).
    ''' </summary>
    Private m_oConditionControls As New Collection
    Private m_oDataContext As DatabaseDataContext
    Private m_oParentFormKeyList As cKeyList(Of Object)
#End Region

#Region " Properties "
    Public Property DataContext() As DatabaseDataContext
        Get
            Return m_oDataContext
        End Get
        Set(ByVal value As DatabaseDataContext)
            m_oDataContext = value
        End Set
    End Property

    Public Property ParentFormKeyList() As cKeyList(Of Object)
        Get
            Return m_oParentFormKeyList
        End Get
        Set(ByVal value As cKeyList(Of Object))
            m_oParentFormKeyList = value
        End Set
    End Property
#End Region

#Region " Constructor "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add constructor code after InitializeComponent() call.

    End Sub
#End Region

    ''' <summary>
    ''' Example: field "Code" with "1-5, 7, ,9" and bUseLike False gives "(Code BETWEEN '1' AND '5')
    ''' OR Code IN('7','9')". With bUseLike True it gives the BETWEEN part OR "Code LIKE '%'+'7'+'%'
    ''' OR Code LIKE '%'+'9'+'%'". Empty or blank input returns "".
    ''' </summary>
    Public Shared Function ProcessWhereClause(strFieldName As String, strValueRanges As String, bUseLike As Boolean) As String
        Dim strWhere As String = ""

        ' Remove single quotes completely
        strValueRanges = ConvStr(strValueRanges, "").Replace("'", "")

        Dim strValues() As String = strValueRanges.Split(",")
        Dim lstExactMatches As New List(Of String)
        Dim lstBetween As New List(Of String)
        Dim strBetweenMatches As String
        Dim strLikeMatches As String = ""

        ' Loop through values
        For Each strValue As String In strValues
            ' Any value containing a hyphen is treated as a range. Only the first two parts are
            ' used, so "1-5-9" becomes 1 to 5, and "5-" is dropped entirely rather than kept as an
            ' exact value.
            If strValue.Contains("-") Then
                ' Between values

                Dim strRangeValues() As String = strValue.Split("-")
                Dim strBetweenClause As String

                If strRangeValues.Count >= 2 Then
                    If strRangeValues(0).Trim <> "" And strRangeValues(1).Trim <> "" Then
                        strBetweenClause = "(" & strFieldName & " BETWEEN '" & strRangeValues(0).Trim & "' AND '" & strRangeValues(1).Trim & "')"
                        lstBetween.Add(strBetweenClause)
                    End If
                End If
            Else
                ' Exact values

                ' Include this value only if it is not empty
                If strValue.Trim <> "" Then
                    lstExactMatches.Add("'" & strValue.Trim & "'")
                End If
            End If
        Next

        ' Concatenate BETWEEN clauses
        strBetweenMatches = String.Join(" OR ", lstBetween)

        ' Concatenate exact matches
        If bUseLike Then
            ' Add each exact value as a LIKE clause separately

            For Each strValue As String In lstExactMatches
                ' Depending on bUseLike, strLikeMatches holds either OR-joined LIKE terms or a
                ' comma list for IN().
                If strLikeMatches <> "" Then
                    strLikeMatches &= " OR "
                End If

                strLikeMatches &= strFieldName & " LIKE '%'+" & strValue & "+'%'"
            Next
        Else
            ' Add exact values concatenated with commas to one IN() clause
            strLikeMatches = String.Join(",", lstExactMatches)
        End If


        ' When both parts are present they are joined with OR, and when neither is present
        ' strWhere stays "".
        If strBetweenMatches <> "" And strLikeMatches <> "" Then
            If bUseLike = True Then
                strWhere = strBetweenMatches & " OR " & strLikeMatches
            Else
                strWhere = strBetweenMatches & " OR " & strFieldName & " IN(" & strLikeMatches & ")"
            End If
        ElseIf strBetweenMatches <> "" And strLikeMatches = "" Then
            strWhere = strBetweenMatches
        ElseIf strBetweenMatches = "" And strLikeMatches <> "" Then
            If bUseLike = True Then
                strWhere = strLikeMatches
            Else
                strWhere = strFieldName & " IN(" & strLikeMatches & ")"
            End If

        End If

        Return strWhere
    End Function

    ''' <summary>
    ''' Clears the panel and the collection first, so repeated calls do not duplicate controls. The
    ''' height restarts at 100 and grows by 22 per visible condition, so three visible conditions
    ''' give 166. Hidden conditions add neither a control nor height. If no search form matches
    ''' Me.Name, the panel stays empty.
    ''' </summary>
    Protected Sub ShowSearchConditions()
        Dim intTop As Integer = 10
        Dim intIndex As Integer = 0
        Dim intConditionX As Integer = 10
        Dim intConditionHeight As Integer = 22
        Dim intLabelLeft As Integer = 5
        Dim intControlLeft As Integer = intLabelLeft
        Dim intLabelWidth As Integer = 120
        Dim intControlWidth As Integer = pnlSearchConditions.Width - intLabelWidth - intControlLeft

        pnlSearchConditions.Controls.Clear()
        m_oConditionControls.Clear()

        ' Reset form height
        Me.Height = 100

        ' Get search form by form name
        Dim oSearchForm As SearchForm = SearchForm.GetSearchFormByFormName(Me.DataContext, Me.Name)

        If Not oSearchForm Is Nothing Then
            ' Get search form conditions
            Dim lstSearchFormConditions As List(Of SearchFormCondition) = SearchFormCondition.GetSearchFormConditions(Me.DataContext, oSearchForm.SearchFormNumber).ToList

            ' Dynamically add controls to panel
            For Each oSearchFormCondition As SearchFormCondition In lstSearchFormConditions
                If oSearchFormCondition.SearchFormConditionIsVisible Then
                    ControlLib.DynamicControls.CreateControlToPanel(oSearchFormCondition.SearchFormConditionControlType, pnlSearchConditions, oSearchFormCondition, oSearchFormCondition.SearchFormConditionLabelText, oSearchFormCondition.SearchFormConditionDefaultValue, intIndex, intTop, intConditionX, m_oConditionControls, intConditionHeight)

                    ' Increase form height by a height of control for every condition
                    Me.Height += intConditionHeight
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds the clause by handing strWhereClause, together with the condition's fields and the
    ''' control value, to each AppendCombinedSQLClause call. The text collected across all
    ''' conditions is then returned.
    ''' </summary>
    Public Function GenerateSQLWhereClause() As String
        Dim strWhereClause As String = ""
        Dim str As String = ""

        ' Get date range control-controls
        For intIndex As Integer = 1 To m_oConditionControls.Count
            Dim oControl As Control = CType(m_oConditionControls(intIndex), Control)

            ' Controls with no Tag have no condition attached and add nothing to the clause.
            If CType(m_oConditionControls(intIndex), Control).Tag Is Nothing = False Then
                Dim oCondition As SearchFormCondition = CType(CType(m_oConditionControls(intIndex), Control).Tag, SearchFormCondition)

                If oCondition.SearchFormConditionIsVisible = True Then
                    ' Fields are loaded for each condition, so one condition's value can be
                    ' applied to several database fields.
                    Dim lstFields As List(Of SearchFormConditionField) = SearchFormConditionField.GetSearchFormConditionFields(Me.DataContext, oCondition.SearchFormConditionID).ToList

                    Select Case True
                        Case TypeOf oControl Is TextBox
                            Dim oTextBox As TextBox = CType(oControl, TextBox)

                            str = oTextBox.Text
                            ' An empty text box adds nothing, so blank conditions do not filter.
                            If str <> "" Then
                                SearchFormConditionField.AppendCombinedSQLClause(lstFields, strWhereClause, str)
                            End If
                        Case TypeOf oControl Is DateTimePicker
                            Dim oDateTimePicker1 As DateTimePicker
                            Dim oDateTimePicker2 As DateTimePicker
                            Dim dtmDateFrom As Nullable(Of Date) = Nothing
                            Dim dtmDateTo As Nullable(Of Date) = Nothing

                            ' Get condition first control value
                            oDateTimePicker1 = CType(oControl, DateTimePicker)
                            If oDateTimePicker1.Checked = True Then
                                dtmDateFrom = oDateTimePicker1.Value.Date
                            End If
                            ' Moves the loop index to the partner "to" picker so the outer loop
                            ' does not process it as a condition of its own. The next collection
                            ' entry must therefore be a DateTimePicker, or the cast below throws.
                            intIndex += 1

                            ' Get condition second control value
                            oDateTimePicker2 = CType(m_oConditionControls(intIndex), DateTimePicker)
                            If oDateTimePicker2.Checked = True Then
                                dtmDateTo = oDateTimePicker2.Value.Date
                            End If

                            ' Create where clause
                            If dtmDateFrom.HasValue = True And dtmDateTo.HasValue = True Then
                                SearchFormConditionField.AppendCombinedSQLClause(lstFields, strWhereClause, dtmDateFrom, dtmDateTo)
                            ElseIf dtmDateFrom.HasValue = True And dtmDateTo.HasValue = False Then
                                SearchFormConditionField.AppendCombinedSQLClause(lstFields, strWhereClause, dtmDateFrom)
                            ElseIf dtmDateFrom.HasValue = False And dtmDateTo.HasValue = True Then
                                SearchFormConditionField.AppendCombinedSQLClause(lstFields, strWhereClause, Nothing, dtmDateTo)
                            End If
                        Case TypeOf oControl Is CheckBox
                            ' A check box always appends a clause, passing False when it is
                            ' unchecked, so it filters even when untouched.
                            SearchFormConditionField.AppendCombinedSQLClause(lstFields, strWhereClause, CType(oControl, CheckBox).Checked)
                        Case TypeOf oControl Is ComboBox
                    End Select
                End If
            End If
        Next

        Return strWhereClause
    End Function

    ''' <summary>
    ''' Does nothing in this class. The OK button and the Enter key call it, so a derived form
    ''' supplies the search by overriding it.
    ''' </summary>
    Overridable Sub Search()
    End Sub

#Region " Event Handlers "
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Search()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub fSearchInvoice_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Both handlers are called with Nothing arguments, which they never read.
                btnOK_Click(Nothing, Nothing)
            Case Keys.Escape
                btnCancel_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub fBaseSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Skips the database lookup while the form is being shown in the designer, where no
        ' DataContext has been set.
        If Me.DesignMode Then
            Exit Sub
        End If

        Me.ShowSearchConditions()
    End Sub

    ''' <summary>
    ''' This is the handler actually wired to the Cancel button's Click event.
    ''' </summary>
    Private Sub btnCancel_Click_1(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region
End Class

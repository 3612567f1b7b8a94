Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' Binds a form's controls to the properties of one database object. A control takes part when
''' its Tag names a property as "[Class.Property]", e.g. "[Customer.CustomerName1]"; with
''' "[readonly]" in the Tag the value is only shown, never written back. Only the property name is
''' matched, against the bound object's type, because forms share controls between entities
''' (fContractInvoice binds "[invoice.InvoiceDate]" to a ContractInvoice); a property the object
''' lacks leaves the control unbound.
''' </summary>
Public Class cDataBinding

    Private Shared ReadOnly m_oTagPattern As New Regex("\[\w+\.(\w+)\]")

    ''' <summary>
    ''' The controls bind through one BindingSource per object type, kept in htBindingSourceCache
    ''' so that UpdateDataBindings can reset it. A later call with another object of the same type
    ''' only hands that object to the source, and every control keeps its one binding. Values are
    ''' written back when a control is validated. The data context and the owning form that the
    ''' callers pass are not needed for this.
    ''' </summary>
    Public Shared Sub DatabindControls(ByRef oControlCollection As Control.ControlCollection, ByRef oDataContext As DataContext, ByRef oDatabaseObject As Object, ByRef htBindingSourceCache As Hashtable, ByVal oOwner As Control)
        If oDatabaseObject Is Nothing Then Return

        Dim strKey As String = oDatabaseObject.GetType.FullName
        Dim oBindingSource As BindingSource = TryCast(htBindingSourceCache(strKey), BindingSource)
        If oBindingSource Is Nothing Then
            oBindingSource = New BindingSource
            AddHandler oBindingSource.ListChanged, AddressOf BindingSourceListChanged
            htBindingSourceCache(strKey) = oBindingSource
        End If
        oBindingSource.DataSource = oDatabaseObject

        BindControls(oControlCollection, oBindingSource, TypeDescriptor.GetProperties(oDatabaseObject))
    End Sub

    Private Shared Sub BindControls(oControls As Control.ControlCollection, oBindingSource As BindingSource, oProperties As PropertyDescriptorCollection)
        For Each oControl As Control In oControls
            Dim strTag As String = ConvStr(oControl.Tag)
            Dim oMatch As Match = m_oTagPattern.Match(strTag)
            Dim strControlProperty As String = ValuePropertyName(oControl)
            If oMatch.Success AndAlso strControlProperty <> "" AndAlso oControl.DataBindings(strControlProperty) Is Nothing Then
                Dim oProperty As PropertyDescriptor = oProperties.Find(oMatch.Groups(1).Value, True)
                If oProperty IsNot Nothing Then
                    Dim oBinding As New Binding(strControlProperty, oBindingSource, oProperty.Name)
                    ' Set apart from the constructor, which Mono's Binding does not pass it through.
                    oBinding.FormattingEnabled = True
                    oBinding.DataSourceNullValue = Nothing
                    If strTag.ToLower.Contains("[readonly]") Then oBinding.DataSourceUpdateMode = DataSourceUpdateMode.Never
                    AddHandler oBinding.Format, AddressOf FormatValue
                    AddHandler oBinding.Parse, AddressOf ParseValue
                    oControl.DataBindings.Add(oBinding)
                End If
            End If
            If oControl.HasChildren Then BindControls(oControl.Controls, oBindingSource, oProperties)
        Next
    End Sub

    ''' <summary>
    ''' ResetCurrentItem raises ItemChanged; Mono's CurrencyManager only refreshes the controls on
    ''' it for objects that implement IEditableObject, which the entities do not, so the controls
    ''' read their values again here.
    ''' </summary>
    Private Shared Sub BindingSourceListChanged(sender As Object, e As ListChangedEventArgs)
        If e.ListChangedType = ListChangedType.ItemChanged Then
            For Each oBinding As Binding In CType(sender, BindingSource).CurrencyManager.Bindings
                oBinding.ReadValue()
            Next
        End If
    End Sub

    Private Shared Function ValuePropertyName(oControl As Control) As String
        Select Case True
            Case TypeOf oControl Is TextBoxBase
                Return "Text"
            Case TypeOf oControl Is CheckBox
                Return "Checked"
            Case TypeOf oControl Is DateTimePicker
                Return "Value"
            Case TypeOf oControl Is ComboBox
                Return "SelectedValue"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Object to control. A missing value shows as empty text or an unticked box; a picker, which
    ''' cannot be empty, keeps its date and the form shows the gap. Amounts show two to four
    ''' decimals.
    ''' </summary>
    Private Shared Sub FormatValue(sender As Object, e As ConvertEventArgs)
        Dim oControl As Control = CType(sender, Binding).Control
        If e.Value Is Nothing OrElse IsDBNull(e.Value) Then
            If TypeOf oControl Is DateTimePicker Then
                e.Value = CType(oControl, DateTimePicker).Value
            ElseIf e.DesiredType Is GetType(Boolean) Then
                e.Value = False
            ElseIf e.DesiredType Is GetType(String) Then
                e.Value = ""
            End If
        ElseIf e.DesiredType Is GetType(String) Then
            If TypeOf e.Value Is Decimal Then
                e.Value = CDec(e.Value).ToString("0.00##", CultureInfo.CurrentCulture)
            Else
                e.Value = Convert.ToString(e.Value, CultureInfo.CurrentCulture)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Control to object. Empty text and an unticked picker give Nothing; other text is read in the
    ''' current culture. Text that does not convert throws, so the binding keeps the old value and
    ''' the control stays invalid.
    ''' </summary>
    Private Shared Sub ParseValue(sender As Object, e As ConvertEventArgs)
        Dim oControl As Control = CType(sender, Binding).Control
        Dim oType As Type = If(Nullable.GetUnderlyingType(e.DesiredType), e.DesiredType)
        If TypeOf oControl Is DateTimePicker AndAlso CType(oControl, DateTimePicker).ShowCheckBox AndAlso Not CType(oControl, DateTimePicker).Checked Then
            e.Value = Nothing
        ElseIf TypeOf e.Value Is String AndAlso oType IsNot GetType(String) AndAlso CStr(e.Value).Trim = "" Then
            e.Value = Nothing
        ElseIf e.Value IsNot Nothing AndAlso Not IsDBNull(e.Value) AndAlso Not oType.IsInstanceOfType(e.Value) Then
            e.Value = Convert.ChangeType(e.Value, oType, CultureInfo.CurrentCulture)
        End If
    End Sub

End Class

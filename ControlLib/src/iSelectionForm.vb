''' <summary>
''' Contract for lookup forms used by the product and person cells.
''' </summary>
Public Interface iSelectionForm

    ''' <summary>
    ''' The object that receives the choice; some callers read the chosen row from it.
    ''' </summary>
    Property TargetObject As Object
    ''' <summary>
    ''' Opens the form for a named target such as "INVOICECUSTOMER", with the suggested text as
    ''' the first search.
    ''' </summary>
    Sub Choose(ByVal strTarget As String, Optional ByVal strSelectionSuggestion As String = "")
    ''' <summary>
    ''' Hands the choice back to the form that opened this one.
    ''' </summary>
    Sub UpdateParentForm()
	Sub SetObjectReference(ByRef oDataContext As System.Data.Linq.DataContext, ByRef oObject As Object)
    ''' <summary>
    ''' False makes the caller show the form for manual selection.
    ''' </summary>
    Function SelectObjectByText(ByVal strEnteredText As String) As Boolean

End Interface

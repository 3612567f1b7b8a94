''' <summary>
''' Contract for lookup forms used by the product and person cells.
''' </summary>
Public Interface iSelectionForm

	Sub SetObjectReference(ByRef oDataContext As System.Data.Linq.DataContext, ByRef oObject As Object)
    ''' <summary>
    ''' False makes the caller show the form for manual selection.
    ''' </summary>
    Function SelectObjectByText(ByVal strEnteredText As String) As Boolean

End Interface

' Text-box column holding the data context and selection form that
' DataGridViewPersonNumberCell.PersonChooseHandler reads from the current cell's column. Only the
' two-argument constructor installs the person-number cell template; the parameterless one keeps
' the default text-box template and leaves both properties Nothing.
Imports System.Windows.Forms
Imports CommonLib
Imports DatabaseLib

Public Class DataGridViewPersonNumberColumn
    Inherits DataGridViewTextBoxColumn
	
	Private m_oDataContext As System.Data.Linq.DataContext
	Property DataContext() As System.Data.Linq.DataContext
		Get
			Return m_oDataContext
		End Get
		Set(ByVal value As System.Data.Linq.DataContext)
			m_oDataContext = value
		End Set
	End Property

    Private m_oSelectionPerson As iSelectionForm
    Property SelectionForm() As iSelectionForm
        Get
            Return m_oSelectionPerson
        End Get
        Set(ByVal value As iSelectionForm)
            m_oSelectionPerson = value
        End Set
    End Property

    Sub New()
    End Sub

    Sub New(ByRef oDataContext As System.Data.Linq.DataContext, ByRef oSelectionForm As iSelectionForm)
        ' Each new row clones this template, so its cells get the Enter behaviour.
        CellTemplate = New DataGridViewPersonNumberCell()
        Me.DataContext = oDataContext
        Me.SelectionForm = oSelectionForm
    End Sub
    
End Class

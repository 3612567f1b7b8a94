' Stand-in for Crystal Reports (CrystalDecisions.CrystalReports.Engine): formula fields, sort fields
' and the database fields of a report. A blank layout holds each formula field, sort field and table
' that the program asks for. Not the real runtime.

Imports CrystalDecisions.Shared

Namespace CrystalReports.Engine

    Public Class DataDefinition
        Private ReadOnly m_oFormulaFields As New FormulaFieldDefinitions
        Private ReadOnly m_oSortFields As New SortFields

        Public ReadOnly Property FormulaFields As FormulaFieldDefinitions
            Get
                Return m_oFormulaFields
            End Get
        End Property

        Public ReadOnly Property SortFields As SortFields
            Get
                Return m_oSortFields
            End Get
        End Property
    End Class

    Public Class FormulaFieldDefinitions
        Private ReadOnly m_lstFields As New List(Of FormulaFieldDefinition)

        ''' <summary>The formula field of that name, added blank the first time it is asked for.</summary>
        Default Public ReadOnly Property Item(name As String) As FormulaFieldDefinition
            Get
                For Each oField As FormulaFieldDefinition In m_lstFields
                    If String.Equals(oField.Name, name, StringComparison.OrdinalIgnoreCase) Then Return oField
                Next
                Dim oNew As New FormulaFieldDefinition(name)
                m_lstFields.Add(oNew)
                Return oNew
            End Get
        End Property

        Friend ReadOnly Property Fields As List(Of FormulaFieldDefinition)
            Get
                Return m_lstFields
            End Get
        End Property
    End Class

    Public Class FormulaFieldDefinition
        Friend ReadOnly Name As String

        Friend Sub New(strName As String)
            Name = strName
        End Sub

        ''' <summary>The formula, e.g. a string literal such as "Acme Oy".</summary>
        Public Property Text As String = ""

        ''' <summary>
        ''' The value the field prints: the text of a single string literal ("..." or '...', a
        ''' doubled quote standing for one), otherwise the formula as written.
        ''' </summary>
        Friend Function Value() As String
            Dim strText As String = Text.Trim
            If strText.Length >= 2 AndAlso (strText(0) = """"c OrElse strText(0) = "'"c) AndAlso strText(strText.Length - 1) = strText(0) Then
                Dim strQuote As String = strText(0)
                Dim strInner As String = strText.Substring(1, strText.Length - 2)
                If Not strInner.Replace(strQuote & strQuote, "").Contains(strQuote) Then Return strInner.Replace(strQuote & strQuote, strQuote)
            End If
            Return Text
        End Function
    End Class

    ''' <summary>The sort fields, by position; a blank layout has each one it is asked for.</summary>
    Public Class SortFields
        Private ReadOnly m_lstFields As New List(Of SortField)

        Default Public ReadOnly Property Item(index As Integer) As SortField
            Get
                Do While m_lstFields.Count <= index
                    m_lstFields.Add(New SortField)
                Loop
                Return m_lstFields(index)
            End Get
        End Property

        Friend ReadOnly Property Fields As List(Of SortField)
            Get
                Return m_lstFields
            End Get
        End Property
    End Class

    Public Class SortField
        ''' <summary>The database field the rows are sorted by; Nothing leaves them unsorted.</summary>
        Public Property Field As FieldDefinition
        Public Property SortDirection As SortDirection = SortDirection.AscendingOrder
    End Class

    Public Class Database
        Private ReadOnly m_oTables As New Tables

        Public ReadOnly Property Tables As Tables
            Get
                Return m_oTables
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The tables of the report, by position. The table a report reads is the one its record
    ''' selection formula names (or its layout's, see ReportExport), so a blank layout has each
    ''' position it is asked for.
    ''' </summary>
    Public Class Tables
        Private ReadOnly m_lstTables As New List(Of Table)

        Default Public ReadOnly Property Item(index As Integer) As Table
            Get
                Do While m_lstTables.Count <= index
                    m_lstTables.Add(New Table)
                Loop
                Return m_lstTables(index)
            End Get
        End Property
    End Class

    Public Class Table
        Private ReadOnly m_oFields As New DatabaseFieldDefinitions

        Public ReadOnly Property Fields As DatabaseFieldDefinitions
            Get
                Return m_oFields
            End Get
        End Property
    End Class

    Public Class DatabaseFieldDefinitions
        Private ReadOnly m_lstFields As New List(Of FieldDefinition)

        ''' <summary>The column of that name, added the first time it is asked for.</summary>
        Default Public ReadOnly Property Item(name As String) As FieldDefinition
            Get
                For Each oField As FieldDefinition In m_lstFields
                    If String.Equals(oField.Name, name, StringComparison.OrdinalIgnoreCase) Then Return oField
                Next
                Dim oNew As New FieldDefinition(name)
                m_lstFields.Add(oNew)
                Return oNew
            End Get
        End Property
    End Class

    ''' <summary>A database column of the report's table.</summary>
    Public Class FieldDefinition
        Friend ReadOnly Name As String

        Friend Sub New(strName As String)
            Name = strName
        End Sub
    End Class

End Namespace

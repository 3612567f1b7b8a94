''' <summary>
''' Pairs any value object with display text to stand for one combo box entry. ValueAndText1
''' combines the two, and the shared factory fills both fields of a new instance in one call.
''' </summary>
Public Class ComboBoxItem
    Private m_oValueMember As Object
    Public Property ValueMember() As Object
        Get
            Return m_oValueMember
        End Get
        Set(ByVal value As Object)
            Me.m_oValueMember = value
        End Set
    End Property
    Private m_strDisplayMember As String
    Public Property DisplayMember() As String
        Get
            Return m_strDisplayMember
        End Get
        Set(ByVal value As String)
            Me.m_strDisplayMember = value
        End Set
    End Property
    Public ReadOnly Property ValueAndText1() As String
        Get
            ' ValueMember is passed through ConvStr with an empty-string second argument, then
            ' joined to DisplayMember with a period and space between them.
            Return CommonLib.Conversions.ConvStr(ValueMember, "") + ". " + DisplayMember
        End Get
    End Property
    Public Shared Function GetNewComboboxItem(ByVal oValueMember As Object, ByVal strDisplayMember As String) As ComboBoxItem
        Dim cbiResult As New ComboBoxItem()
        cbiResult.ValueMember = oValueMember
        cbiResult.DisplayMember = strDisplayMember
        Return cbiResult
    End Function
End Class

''' <summary>
''' Holds one worktime entry as ConvertKPCSVToWorktimeRows fills it: user, customer, project and
''' description straight from the text fields, StartDate from ConvDate and DurationHours in decimal
''' hours from GetDuration. Chosen and ChosenForInvoice are two independent flags that the converter
''' never sets, so they start False. StartDate is nullable, yet the converter always assigns it a
''' Date, so rows it builds never leave it empty. Every property is a plain getter and setter with
''' no validation.
''' </summary>
Public Class cWorktimeRow
    Private m_bChosen As Boolean
    Private m_bChosenForInvoice As Boolean

    Private m_strUser As String
    Private m_strCustomer As String
    Private m_strProject As String
    Private m_strDescription As String
    Private m_dtStartDate As Nullable(Of Date)
    Private m_dDurationHours As Double

    Public Property Chosen As Boolean
        Get
            Return m_bChosen
        End Get
        Set(value As Boolean)
            m_bChosen = value
        End Set
    End Property

    Public Property ChosenForInvoice As Boolean
        Get
            Return m_bChosenForInvoice
        End Get
        Set(value As Boolean)
            m_bChosenForInvoice = value
        End Set
    End Property

    Public Property User As String
        Get
            Return m_strUser
        End Get
        Set(value As String)
            m_strUser = value
        End Set
    End Property

    Public Property Customer As String
        Get
            Return m_strCustomer
        End Get
        Set(value As String)
            m_strCustomer = value
        End Set
    End Property

    Public Property Project As String
        Get
            Return m_strProject
        End Get
        Set(value As String)
            m_strProject = value
        End Set
    End Property

    Public Property Description As String
        Get
            Return m_strDescription
        End Get
        Set(value As String)
            m_strDescription = value
        End Set
    End Property

    Public Property StartDate As Nullable(Of Date)
        Get
            Return m_dtStartDate
        End Get
        Set(value As Nullable(Of Date))
            m_dtStartDate = value
        End Set
    End Property

    Public Property DurationHours As Double
        Get
            Return m_dDurationHours
        End Get
        Set(value As Double)
            m_dDurationHours = value
        End Set
    End Property

End Class

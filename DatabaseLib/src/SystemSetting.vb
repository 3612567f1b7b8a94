Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports CommonLib

''' <summary>
''' Maps dbo.SystemSettings, one row per setting name. Each row has several typed nullable value
''' columns; which of them a given setting uses is not enforced anywhere in this class.
''' </summary>
<TableAttribute(Name:="dbo.SystemSettings")>
Public Class SystemSetting

    Inherits BaseLinqLib.cBaseLinq
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private _SettingName As String

    Private _SettingValueText As String

    Private _SettingValueInteger As Nullable(Of Integer)

    Private _SettingValueDecimal As Nullable(Of Decimal)

    Private _SettingValueDate As Nullable(Of Date)

    Private _SettingValueTime As Nullable(Of TimeSpan)

    Private _SettingValueBoolean As Nullable(Of Boolean)

    Private _SettingExplanation As String

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Shared across all instances; its empty property name means PropertyChanging never says which
    ''' of the eight properties is changing.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' This is process-wide state shared by every caller, not stored in the table. It has no column
    ''' attribute, so LINQ to SQL neither reads nor writes it.
    ''' </summary>
    Public Shared m_strApprovedPassword As String = ""

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Setting names of up to 100 characters form the primary key, so a lookup by name matches at
    ''' most one row.
    ''' </summary>
    <ColumnAttribute(Storage:="_SettingName", DbType:="VarChar(100) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property SettingName() As String
        Get
            Return _SettingName
        End Get
        Set(ByVal value As String)
            If (String.Equals(_SettingName, value) = False) Then
                SendPropertyChanging()
                _SettingName = value
                SendPropertyChanged("SettingName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' NVarChar keeps Unicode text up to 250 characters. The length is not checked on assignment;
    ''' an over-long value fails only when changes are submitted.
    ''' </summary>
    <ColumnAttribute(Storage:="_SettingValueText", DbType:="NVarChar(250)", UpdateCheck:=UpdateCheck.Never)>
    Public Property SettingValueText() As String
        Get
            Return _SettingValueText
        End Get
        Set(ByVal value As String)
            If (String.Equals(_SettingValueText, value) = False) Then
                SendPropertyChanging()
                _SettingValueText = value
                SendPropertyChanged("SettingValueText")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_SettingValueInteger", DbType:="Int", UpdateCheck:=UpdateCheck.Never)>
    Public Property SettingValueInteger() As Nullable(Of Integer)
        Get
            Return _SettingValueInteger
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Nullable Equals treats two Nothing values as equal and Nothing against a value as
            ' unequal. Setting 5 over Nothing raises both events; setting Nothing over Nothing
            ' raises neither.
            If (_SettingValueInteger.Equals(value) = False) Then
                SendPropertyChanging()
                _SettingValueInteger = value
                SendPropertyChanged("SettingValueInteger")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SQL Server money keeps four decimal places, so a Decimal with more digits is rounded when it
    ''' is stored.
    ''' </summary>
    <ColumnAttribute(Storage:="_SettingValueDecimal", DbType:="Money", UpdateCheck:=UpdateCheck.Never)>
    Public Property SettingValueDecimal() As Nullable(Of Decimal)
        Get
            Return _SettingValueDecimal
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If (_SettingValueDecimal.Equals(value) = False) Then
                SendPropertyChanging()
                _SettingValueDecimal = value
                SendPropertyChanged("SettingValueDecimal")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Date column keeps only the calendar day, so any time part of the assigned value is lost
    ''' once the value is saved.
    ''' </summary>
    <ColumnAttribute(Storage:="_SettingValueDate", DbType:="Date", UpdateCheck:=UpdateCheck.Never)>
    Public Property SettingValueDate() As Nullable(Of Date)
        Get
            Return _SettingValueDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            If (_SettingValueDate.Equals(value) = False) Then
                SendPropertyChanging()
                _SettingValueDate = value
                SendPropertyChanged("SettingValueDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The SQL Time type holds a time of day, so a TimeSpan of a full day or more, or a negative
    ''' one, cannot be stored.
    ''' </summary>
    <ColumnAttribute(Storage:="_SettingValueTime", DbType:="Time", UpdateCheck:=UpdateCheck.Never)>
    Public Property SettingValueTime() As Nullable(Of TimeSpan)
        Get
            Return _SettingValueTime
        End Get
        Set(ByVal value As Nullable(Of TimeSpan))
            If (_SettingValueTime.Equals(value) = False) Then
                SendPropertyChanging()
                _SettingValueTime = value
                SendPropertyChanged("SettingValueTime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Bit column plus nullability gives three states: True, False and Nothing.
    ''' </summary>
    <ColumnAttribute(Storage:="_SettingValueBoolean", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)>
    Public Property SettingValueBoolean() As Nullable(Of Boolean)
        Get
            Return _SettingValueBoolean
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            If (_SettingValueBoolean.Equals(value) = False) Then
                SendPropertyChanging()
                _SettingValueBoolean = value
                SendPropertyChanged("SettingValueBoolean")
            End If
        End Set
    End Property

    <ColumnAttribute(Storage:="_SettingExplanation", DbType:="NVarChar(250)", UpdateCheck:=UpdateCheck.Never)>
    Public Property SettingExplanation() As String
        Get
            Return _SettingExplanation
        End Get
        Set(ByVal value As String)
            If (String.Equals(_SettingExplanation, value) = False) Then
                SendPropertyChanging()
                _SettingExplanation = value
                SendPropertyChanged("SettingExplanation")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every setter calls this before writing its field, so listeners, including LINQ to SQL change
    ''' tracking once the entity is attached, see the entity as it was before the change.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The query runs immediately. FirstOrDefault returns Nothing when no row named
    ''' TimeEntryPassword exists, so callers must check for Nothing before reading any value.
    ''' </summary>
    Shared Function GetTimeEntriesPasswordSetting(ByVal oDataContext As DatabaseDataContext) As SystemSetting
        Return (From s In oDataContext.SystemSettings
                Where s.SettingName = "TimeEntryPassword").FirstOrDefault
    End Function

    ''' <summary>
    ''' The result is whatever Common.ConvToMD5 produces for the input. Any comparison against a
    ''' value made this way must pass the other side through this same function.
    ''' </summary>
    Shared Function EncryptPassword(ByVal strPassword As String) As String
        Return Common.ConvToMD5(strPassword)
    End Function


End Class

' Maps dbo.Settings to a LINQ to SQL entity: one row per named setting, with six nullable value
' columns, an explanation and a database-generated creation time. GetSettingValue returns the
' first filled column in a fixed order, and SetSettingValue clears all value columns before
' writing the one matching the value's runtime type, leaving at most one filled. ReadSettings
' copies a list of rows into SettingManager, and SaveSettingsToDatabase goes the other way,
' updating matching rows or inserting new ones and submitting once at the end. Setters raise
' change events only when the value actually differs.
Imports System.Data.Linq.Mapping
Imports CommonLib
Imports CommonLib.Conversions

<Table(Name:="dbo.Settings")>
Public Class Setting
    Inherits BaseLinqLib.cBaseLinq
    Implements Global.System.ComponentModel.INotifyPropertyChanging, Global.System.ComponentModel.INotifyPropertyChanged

    Private _SettingName As String

    Private _SettingValueText As String

    Private _SettingValueInteger As System.Nullable(Of Integer)

    Private _SettingValueDecimal As System.Nullable(Of Decimal)

    Private _SettingValueDate As System.Nullable(Of Date)

    Private _SettingValueTime As System.Nullable(Of System.TimeSpan)

    Private _SettingValueBoolean As System.Nullable(Of Boolean)

    Private _SettingExplanation As String

    Private _CreatedDateTime As Date

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' The name is the primary key; SaveSettingsToDatabase matches it case-insensitively, and the
    ''' VarChar(100) column limits it to 100 characters.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SettingName", DbType:="VarChar(100) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property SettingName() As String
        Get
            Return Me._SettingName
        End Get
        Set
            If (String.Equals(Me._SettingName, value) = false) Then
                Me.SendPropertyChanging
                Me._SettingName = value
                Me.SendPropertyChanged("SettingName")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SettingValueText", DbType:="NVarChar(250)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property SettingValueText() As String
        Get
            Return Me._SettingValueText
        End Get
        Set
            If (String.Equals(Me._SettingValueText, value) = false) Then
                Me.SendPropertyChanging
                Me._SettingValueText = value
                Me.SendPropertyChanged("SettingValueText")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SettingValueInteger", DbType:="Int", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property SettingValueInteger() As System.Nullable(Of Integer)
        Get
            Return Me._SettingValueInteger
        End Get
        Set
            ' Nullable(Of T).Equals returns True when both are Nothing or both hold equal values,
            ' so clearing an already empty column raises no events.
            If (Me._SettingValueInteger.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._SettingValueInteger = value
                Me.SendPropertyChanged("SettingValueInteger")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as SQL Server money, which keeps four decimal places, so a Double written through
    ''' SetSettingValue may read back rounded.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SettingValueDecimal", DbType:="Money", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property SettingValueDecimal() As System.Nullable(Of Decimal)
        Get
            Return Me._SettingValueDecimal
        End Get
        Set
            If (Me._SettingValueDecimal.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._SettingValueDecimal = value
                Me.SendPropertyChanged("SettingValueDecimal")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SettingValueDate", DbType:="Date", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property SettingValueDate() As System.Nullable(Of Date)
        Get
            Return Me._SettingValueDate
        End Get
        Set
            If (Me._SettingValueDate.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._SettingValueDate = value
                Me.SendPropertyChanged("SettingValueDate")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SettingValueTime", DbType:="Time", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property SettingValueTime() As System.Nullable(Of System.TimeSpan)
        Get
            Return Me._SettingValueTime
        End Get
        Set
            If (Me._SettingValueTime.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._SettingValueTime = value
                Me.SendPropertyChanged("SettingValueTime")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SettingValueBoolean", DbType:="Bit", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property SettingValueBoolean() As System.Nullable(Of Boolean)
        Get
            Return Me._SettingValueBoolean
        End Get
        Set
            If (Me._SettingValueBoolean.Equals(value) = false) Then
                Me.SendPropertyChanging
                Me._SettingValueBoolean = value
                Me.SendPropertyChanged("SettingValueBoolean")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SettingExplanation", DbType:="NVarChar(250)", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property SettingExplanation() As String
        Get
            Return Me._SettingExplanation
        End Get
        Set
            If (String.Equals(Me._SettingExplanation, value) = false) Then
                Me.SendPropertyChanging
                Me._SettingExplanation = value
                Me.SendPropertyChanged("SettingExplanation")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDbGenerated means LINQ to SQL leaves this column out of the INSERT and reads the
    ''' database's value back into the entity after SubmitChanges, so a value set here before insert
    ''' is not stored.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=true, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>
    Public Property CreatedDateTime() As Date
        Get
            Return Me._CreatedDateTime
        End Get
        Set
            If ((Me._CreatedDateTime = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._CreatedDateTime = value
                Me.SendPropertyChanged("CreatedDateTime")
            End If
        End Set
    End Property

    Public Event PropertyChanging As Global.System.ComponentModel.PropertyChangingEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Private Shared emptyChangingEventArgs As Global.System.ComponentModel.PropertyChangingEventArgs = New Global.System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    Protected Overridable Sub SendPropertyChanging()
        If ((Me.PropertyChangingEvent Is Nothing)  _
                    = false) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If ((Me.PropertyChangedEvent Is Nothing)  _
                    = false) Then
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

    Public Shared Function GetAllRecords(ByRef oDataContext As DatabaseDataContext) As IQueryable(Of Setting)
        Return From s In oDataContext.Settings
    End Function

    ''' <summary>
    ''' Each row's name and resolved value go to SettingManager in list order; if two rows share a
    ''' name, the later row's value is the one passed last.
    ''' </summary>
    Public Shared Sub ReadSettings(ByVal lstSettings As List(Of Setting))
        Dim oFirstSetting As Setting
        For Each oFirstSetting In lstSettings
            SettingManager.SetSetting(oFirstSetting.SettingName, oFirstSetting.GetSettingValue())
        Next
    End Sub

    ''' <summary>
    ''' Checks the columns in a fixed order: text, integer, decimal, Boolean, date, time, returning
    ''' the first that holds a value, boxed as Object. VB's &lt;&gt; "" treats a Nothing string like
    ''' an empty one, so an empty text column falls through. E.g. text Nothing and integer 5 returns
    ''' 5; if every column is empty the result is the empty string, not Nothing.
    ''' </summary>
    Public Function GetSettingValue() As Object
        If SettingValueText <> "" Then

            Return SettingValueText
        ElseIf SettingValueInteger.HasValue = True Then

            Return SettingValueInteger
        ElseIf SettingValueDecimal.HasValue = True Then

            Return SettingValueDecimal
        ElseIf SettingValueBoolean.HasValue = True Then

            Return SettingValueBoolean
        ElseIf SettingValueDate.HasValue = True Then

            Return SettingValueDate
        ElseIf SettingValueTime.HasValue = True Then

            Return SettingValueTime
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Empties the value columns and writes the one that matches the runtime type, so a
    ''' setting whose type changed reads back its new value. Nothing, and types not listed here
    ''' such as Long or Single, change no column.
    ''' </summary>
    Public Sub SetSettingValue(ByVal oValue As Object)
        ' A boxed nullable arrives as its underlying value or as Nothing, so the Integer? style
        ' tests match the same values as the plain types; Date and DateTime are the same type in
        ' VB.
        If TypeOf (oValue) Is String Then
            ClearSettingValues()
            SettingValueText = ConvStr(oValue, "")
        ElseIf TypeOf (oValue) Is Integer OrElse TypeOf (oValue) Is Integer? Then
            ClearSettingValues()
            SettingValueInteger = ConvInt(oValue, 0)
        ElseIf TypeOf (oValue) Is Decimal OrElse TypeOf (oValue) Is Decimal? OrElse TypeOf (oValue) Is Double OrElse TypeOf (oValue) Is Double? Then
            ClearSettingValues()
            SettingValueDecimal = ConvDec(oValue, 0D)
        ElseIf TypeOf (oValue) Is Boolean OrElse TypeOf (oValue) Is Boolean? Then
            ClearSettingValues()
            SettingValueBoolean = ConvBool(oValue, False)
        ElseIf TypeOf (oValue) Is Date OrElse TypeOf (oValue) Is Date? OrElse TypeOf (oValue) Is DateTime OrElse TypeOf (oValue) Is DateTime? Then
            ClearSettingValues()
            SettingValueDate = ConvDate(oValue)
        ElseIf TypeOf (oValue) Is TimeSpan OrElse TypeOf (oValue) Is TimeSpan? Then
            ClearSettingValues()
            ' The value is assigned without a converter; the TypeOf test above ensures it holds a
            ' TimeSpan.
            SettingValueTime = oValue
        End If
    End Sub

    ''' <summary>
    ''' Goes through the property setters rather than the fields, so each column that had a value
    ''' raises PropertyChanging and PropertyChanged and the change tracker records it as modified.
    ''' </summary>
    Private Sub ClearSettingValues()
        SettingValueText = Nothing
        SettingValueInteger = Nothing
        SettingValueDecimal = Nothing
        SettingValueBoolean = Nothing
        SettingValueDate = Nothing
        SettingValueTime = Nothing
    End Sub

    ''' <summary>
    ''' Keys in m_oSettings are matched against the loaded rows after lowering both sides, so a key
    ''' differing only in case updates the existing row. Rows whose name is not a key are left
    ''' unchanged, since nothing is deleted.
    ''' </summary>
    Public Shared Sub SaveSettingsToDatabase(ByRef oDataContext As DatabaseDataContext)
        ' Keys with these five names, compared in lower case, are never written to the table,
        ' whether or not a row for them exists.
        Dim lstSk As New List(Of String)
        lstSk.Add("HardwareID".ToLower)
        lstSk.Add("ProductKey".ToLower)
        lstSk.Add("LastCheckDate".ToLower)
        lstSk.Add("ExpirationDate".ToLower)
        lstSk.Add("Rounding".ToLower)

        ' All rows are loaded once into a list so each lookup below runs in memory rather than as
        ' a separate query.
        Dim lstDbSettings As List(Of Setting) = GetAllRecords(oDataContext).ToList
        For Each oKV As DictionaryEntry In SettingManager.m_oSettings
            Dim sKey As String = ConvStr(oKV.Key, "").ToLower
            If Not lstSk.Contains(sKey) Then
                Dim oSetting As Setting = lstDbSettings.Where(Function(s) ConvStr(s.SettingName, "").ToLower = ConvStr(sKey, "").ToLower).FirstOrDefault
                If oSetting Is Nothing Then
                    Dim oNew As New Setting
                    oNew.SettingName = ConvStr(oKV.Key, "")
                    ' A value of a type SetSettingValue does not handle leaves every value column
                    ' empty, so the new row is inserted with only its name.
                    oNew.SetSettingValue(oKV.Value)

                    oDataContext.Settings.InsertOnSubmit(oNew)
                Else
                    oSetting.SetSettingValue(oKV.Value)
                End If
            End If
        Next
        ' LINQ to SQL runs SubmitChanges in a transaction by default, so a failure on one row
        ' leaves none of the inserts or updates saved.
        oDataContext.SubmitChanges()
    End Sub
End Class

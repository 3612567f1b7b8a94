' Maps one row of dbo.PageFooters to a LINQ to SQL entity: sixteen short text cells, advertisement
' text, a logo file name and created/edited audit columns. Every property setter follows the same
' sequence: compare, raise PropertyChanging, assign, raise PropertyChanged. That sequence is how
' the DataContext's change tracker learns which rows need an UPDATE. Two shared helpers work
' outside any instance: GetDefaultPageFooter picks the lowest-numbered row through a DataContext,
' and GetLogoFileLocation turns a row's logo name into a path under a folder from CommonLib.
' OnValidate runs during SubmitChanges and blanks the edit columns before the row is written.
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports BaseLinqLib

<Table(Name:="dbo.PageFooters")>
Public Class PageFooter
    Inherits BaseLinqLib.cBaseLinq

    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' One shared instance is reused for every PropertyChanging event because that event carries no
    ''' property name. Only PropertyChanged allocates new args, since it names the property that
    ''' changed.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs =
    New PropertyChangingEventArgs(String.Empty)

    Private _PageFooterNumber As Integer

    ''' <summary>
    ''' Backing fields for the sixteen PageFooter11 to PageFooter44 columns. Each column is
    ''' NVarChar(50), and none of the setters checks that length.
    ''' </summary>
    Private _PageFooter11 As String

    Private _PageFooter12 As String

    Private _PageFooter13 As String

    Private _PageFooter14 As String

    Private _PageFooter21 As String

    Private _PageFooter22 As String

    Private _PageFooter23 As String

    Private _PageFooter24 As String

    Private _PageFooter31 As String

    Private _PageFooter32 As String

    Private _PageFooter33 As String

    Private _PageFooter34 As String

    Private _PageFooter41 As String

    Private _PageFooter42 As String

    Private _PageFooter43 As String

    Private _PageFooter44 As String

    Private _CreatedDateTime As Date

    Private _CreatedUser As String

    Private _EditDateTime As Nullable(Of DateTime)

    Private _EditUser As String

    Private _PageFooterAdvertisement As String

    Private _LogoFilename As String

    ''' <summary>
    ''' Identity primary key. The database assigns it on insert and AutoSync.OnInsert copies the new
    ''' number back into _PageFooterNumber after SubmitChanges. A value set on a new row before
    ''' insert is not sent as the key.
    ''' </summary>
    <Column(Storage:="_PageFooterNumber", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooterNumber As Integer
        Get
            Return _PageFooterNumber
        End Get
        Set(ByVal value As Integer)
            ' Only a real change raises the events, so assigning the same number leaves the entity
            ' unmarked for update.
            If (_PageFooterNumber <> value) Then
                ' PropertyChanging must fire before the field is written so the tracker can
                ' snapshot the row's original values while they still hold the old data.
                SendPropertyChanging()
                _PageFooterNumber = value
                SendPropertyChanged("PageFooterNumber")
            End If

        End Set
    End Property

    ''' <summary>
    ''' UpdateCheck.Never is set on this and every other column. Updates are therefore matched by
    ''' primary key alone, no optimistic-concurrency comparison is made, and the last write wins.
    ''' </summary>
    <Column(Storage:="_PageFooter11", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter11 As String
        Get
            Return _PageFooter11
        End Get
        Set(ByVal value As String)
            ' Shared String.Equals is ordinal and accepts Nothing on either side. Nothing to
            ' Nothing counts as no change, while a case-only edit such as abc to ABC raises both
            ' events.
            If (String.Equals(_PageFooter11, value) = False) Then
                SendPropertyChanging()
                _PageFooter11 = value
                SendPropertyChanged("PageFooter11")
            End If

        End Set
    End Property

    <Column(Storage:="_PageFooter12", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter12 As String
        Get
            Return _PageFooter12
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooter12, value) = False) Then
                SendPropertyChanging()
                _PageFooter12 = value
                SendPropertyChanged("PageFooter12")
            End If

        End Set
    End Property

    <Column(Storage:="_PageFooter13", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter13 As String
        Get
            Return _PageFooter13
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooter13, value) = False) Then
                SendPropertyChanging()
                _PageFooter13 = value
                SendPropertyChanged("PageFooter13")
            End If

        End Set
    End Property

    <Column(Storage:="_PageFooter14", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter14 As String
        Get
            Return _PageFooter14
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooter14, value) = False) Then
                SendPropertyChanging()
                _PageFooter14 = value
                SendPropertyChanged("PageFooter14")
            End If

        End Set
    End Property

    <Column(Storage:="_PageFooter21", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter21 As String
        Get
            Return _PageFooter21
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooter21, value) = False) Then
                SendPropertyChanging()
                _PageFooter21 = value
                SendPropertyChanged("PageFooter21")
            End If

        End Set
    End Property

    <Column(Storage:="_PageFooter22", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter22 As String
        Get
            Return _PageFooter22
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooter22, value) = False) Then
                SendPropertyChanging()
                _PageFooter22 = value
                SendPropertyChanged("PageFooter22")
            End If

        End Set
    End Property

    <Column(Storage:="_PageFooter23", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter23 As String
        Get
            Return _PageFooter23
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooter23, value) = False) Then
                SendPropertyChanging()
                _PageFooter23 = value
                SendPropertyChanged("PageFooter23")
            End If

        End Set
    End Property

    <Column(Storage:="_PageFooter24", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter24 As String
        Get
            Return _PageFooter24
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooter24, value) = False) Then
                SendPropertyChanging()
                _PageFooter24 = value
                SendPropertyChanged("PageFooter24")
            End If

        End Set
    End Property

    <Column(Storage:="_PageFooter31", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter31 As String
        Get
            Return _PageFooter31
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooter31, value) = False) Then
                SendPropertyChanging()
                _PageFooter31 = value
                SendPropertyChanged("PageFooter31")
            End If

        End Set
    End Property

    <Column(Storage:="_PageFooter32", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter32 As String
        Get
            Return _PageFooter32
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooter32, value) = False) Then
                SendPropertyChanging()
                _PageFooter32 = value
                SendPropertyChanged("PageFooter32")
            End If

        End Set
    End Property

    <Column(Storage:="_PageFooter33", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter33 As String
        Get
            Return _PageFooter33
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooter33, value) = False) Then
                SendPropertyChanging()
                _PageFooter33 = value
                SendPropertyChanged("PageFooter33")
            End If

        End Set
    End Property

    <Column(Storage:="_PageFooter34", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter34 As String
        Get
            Return _PageFooter34
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooter34, value) = False) Then
                SendPropertyChanging()
                _PageFooter34 = value
                SendPropertyChanged("PageFooter34")
            End If

        End Set
    End Property

    <Column(Storage:="_PageFooter41", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter41 As String
        Get
            Return _PageFooter41
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooter41, value) = False) Then
                SendPropertyChanging()
                _PageFooter41 = value
                SendPropertyChanged("PageFooter41")
            End If

        End Set
    End Property

    <Column(Storage:="_PageFooter42", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter42 As String
        Get
            Return _PageFooter42
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooter42, value) = False) Then
                SendPropertyChanging()
                _PageFooter42 = value
                SendPropertyChanged("PageFooter42")
            End If

        End Set
    End Property

    <Column(Storage:="_PageFooter43", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter43 As String
        Get
            Return _PageFooter43
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooter43, value) = False) Then
                SendPropertyChanging()
                _PageFooter43 = value
                SendPropertyChanged("PageFooter43")
            End If

        End Set
    End Property

    <Column(Storage:="_PageFooter44", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooter44 As String
        Get
            Return _PageFooter44
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooter44, value) = False) Then
                SendPropertyChanging()
                _PageFooter44 = value
                SendPropertyChanged("PageFooter44")
            End If

        End Set
    End Property

    ''' <summary>
    ''' IsDbGenerated marks the creation time as supplied by the database, so LINQ to SQL leaves it
    ''' out of the INSERT. The setter still raises change events if code assigns it.
    ''' </summary>
    <Column(Storage:="_CreatedDateTime", DbType:="DateTime NOT NULL", IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedDateTime() As Date
        Get
            Return _CreatedDateTime
        End Get
        Set(ByVal value As Date)
            If (_CreatedDateTime <> value) Then
                SendPropertyChanging()
                _CreatedDateTime = value
                SendPropertyChanged("CreatedDateTime")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Like CreatedDateTime, the creating user is database-generated and left out of inserts.
    ''' CanBeNull False declares that a loaded row always carries a value here.
    ''' </summary>
    <Column(Storage:="_CreatedUser", DbType:="VarChar(50) NOT NULL", CanBeNull:=False, IsDbGenerated:=True, UpdateCheck:=UpdateCheck.Never)>
    Public Property CreatedUser() As String
        Get
            Return _CreatedUser
        End Get
        Set(ByVal value As String)
            If (String.Equals(_CreatedUser, value) = False) Then
                SendPropertyChanging()
                _CreatedUser = value
                SendPropertyChanged("CreatedUser")
            End If

        End Set
    End Property

    <Column(Storage:="_EditDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)>
    Public Property EditDateTime As Nullable(Of DateTime)
        Get
            Return _EditDateTime
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            ' Nullable Equals treats two values without HasValue as equal and an empty versus a
            ' set value as different. Clearing an already empty edit time therefore raises no
            ' events.
            If (_EditDateTime.Equals(value) = False) Then
                SendPropertyChanging()
                _EditDateTime = value
                SendPropertyChanged("EditDateTime")
            End If

        End Set
    End Property

    <Column(Storage:="_EditUser", DbType:="VarChar(50)", UpdateCheck:=UpdateCheck.Never)>
    Public Property EditUser As String
        Get
            Return _EditUser
        End Get
        Set(ByVal value As String)
            If (String.Equals(_EditUser, value) = False) Then
                SendPropertyChanging()
                _EditUser = value
                SendPropertyChanged("EditUser")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Up to 500 characters, ten times the size of each grid cell, and stored as VarChar rather
    ''' than NVarChar.
    ''' </summary>
    <Column(Storage:="_PageFooterAdvertisement", DbType:="VarChar(500)", UpdateCheck:=UpdateCheck.Never)>
    Public Property PageFooterAdvertisement As String
        Get
            Return _PageFooterAdvertisement
        End Get
        Set(ByVal value As String)
            If (String.Equals(_PageFooterAdvertisement, value) = False) Then
                SendPropertyChanging()
                _PageFooterAdvertisement = value
                SendPropertyChanged("PageFooterAdvertisement")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Only the last path segment of this name is used by GetLogoFileLocation, so any directory
    ''' part stored here has no effect on the built path.
    ''' </summary>
    <Column(Storage:="_LogoFilename", DbType:="VarChar(100)", UpdateCheck:=UpdateCheck.Never)>
    Public Property LogoFilename As String
        Get
            Return _LogoFilename
        End Get
        Set(ByVal value As String)
            If (String.Equals(_LogoFilename, value) = False) Then
                SendPropertyChanging()
                _LogoFilename = value
                SendPropertyChanged("LogoFilename")
            End If

        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every setter calls this before writing its field; it is Overridable so a derived entity can
    ''' add to the notification.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
    End Sub

    ''' <summary>
    ''' Called after the field is written, with the property's own name, so bound listeners can
    ''' refresh just that value.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Casts the context to DatabaseDataContext, which throws InvalidCastException for any other
    ''' DataContext type, then orders by key and takes the first row. With rows numbered 4, 7 and 12
    ''' the result is row 4; an empty table gives Nothing. The ByRef parameter is never reassigned.
    ''' </summary>
    Public Shared Function GetDefaultPageFooter(ByRef oDataContext As DataContext) As PageFooter
        Return (From p In CType(oDataContext, DatabaseDataContext).PageFooters
                Order By p.PageFooterNumber
                Select p).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Path.GetFileName keeps only the text after the last directory separator, so
    ''' C:\Images\logo.png becomes logo.png and is appended straight onto the folder string. A
    ''' LogoFilename of Nothing yields Nothing from GetFileName, which &amp; treats as empty,
    ''' leaving just the folder. Passing Nothing for oPageFooter throws NullReferenceException.
    ''' </summary>
    Public Shared Function GetLogoFileLocation(oPageFooter As PageFooter) As String
        Dim sSolvezaFolder As String = CommonLib.Common.GetSolvezaFolder

        Dim sLogoLocation As String = sSolvezaFolder & IO.Path.GetFileName(oPageFooter.LogoFilename)

        Return sLogoLocation
    End Function

    ''' <summary>
    ''' LINQ to SQL finds a method with this name and a ChangeAction parameter and calls it for each
    ''' changed entity during SubmitChanges. The action is not inspected, so inserts and updates
    ''' alike reset the edit time and user through their setters, which raise change events.
    ''' </summary>
    Private Sub OnValidate(ByVal action As ChangeAction)
        EditDateTime = Nothing
        EditUser = Nothing
    End Sub

End Class

' Maps one row of dbo.TaskProperties through LINQ to SQL, linking a task to a property number with
' a selected flag. Each column is stored in the private field named by its ColumnAttribute
' Storage. The Task and Properties associations hold their related objects in EntityRef holders
' and keep the TaskID and PropertyNumber key fields in step with them. Every setter skips equal
' values, raises PropertyChanging before writing and PropertyChanged after, so the data context
' can follow each edit. A key column cannot be set directly once its entity reference has been
' loaded or assigned; change the association property instead.
Imports BaseLinqLib

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TaskProperties")> _
Public Class TaskProperty
	Inherits cBaseLinq
	Implements Global.System.ComponentModel.INotifyPropertyChanging, Global.System.ComponentModel.INotifyPropertyChanged
	
	Private _TaskPropertyID As Integer
	
	Private _TaskID As Integer
	
	Private _PropertyNumber As Integer
	
	Private _PropertyIsSelected As Boolean
	
	''' <summary>
	''' The related Task, either lazily loaded or assigned; its HasLoadedOrAssignedValue flag
	''' decides whether TaskID may still be written directly.
	''' </summary>
	Private _Task As Global.System.Data.Linq.EntityRef(Of Task)
	
	Private _Properties As Global.System.Data.Linq.EntityRef(Of Properties)
	
	''' <summary>
	''' A single shared instance with an empty property name is reused for every PropertyChanging
	''' raise, so listeners cannot tell from it which property is about to change.
	''' </summary>
	Private Shared emptyChangingEventArgs As Global.System.ComponentModel.PropertyChangingEventArgs = New Global.System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Public Sub New()
		MyBase.New
		' EntityRef is a structure, so this resets it to its default: it has no entity and nothing
		' loaded or assigned, which leaves TaskID writable until Task is set.
		Me._Task = CType(Nothing, Global.System.Data.Linq.EntityRef(Of Task))
		Me._Properties = CType(Nothing, Global.System.Data.Linq.EntityRef(Of Properties))
	End Sub
	
	''' <summary>
	''' The database generates the key. AutoSync.OnInsert reads it back into the field after an
	''' insert, and UpdateCheck.Never leaves it out of the concurrency checks on update.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TaskPropertyID", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=true, IsDbGenerated:=true, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property TaskPropertyID() As Integer
		Get
			Return Me._TaskPropertyID
		End Get
		Set
			If ((Me._TaskPropertyID = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TaskPropertyID = value
				Me.SendPropertyChanged("TaskPropertyID")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TaskID", DbType:="Int NOT NULL", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property TaskID() As Integer
		Get
			Return Me._TaskID
		End Get
		Set
			If ((Me._TaskID = value)  _
						= false) Then
				' If Task is set (say to a task with TaskID 5), writing TaskID = 7 throws so the
				' key can't disagree with the entity. Writing 5 again is allowed because the
				' equality test above returns first.
				If Me._Task.HasLoadedOrAssignedValue Then
					Throw New Global.System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
				End If
				' Raised before the field changes, so a listener still sees the old value.
				Me.SendPropertyChanging
				Me._TaskID = value
				Me.SendPropertyChanged("TaskID")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PropertyNumber", DbType:="Int NOT NULL", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property PropertyNumber() As Integer
		Get
			Return Me._PropertyNumber
		End Get
		Set
			If ((Me._PropertyNumber = value)  _
						= false) Then
				If Me._Properties.HasLoadedOrAssignedValue Then
					Throw New Global.System.Data.Linq.ForeignKeyReferenceAlreadyHasValueException()
				End If
				Me.SendPropertyChanging
				Me._PropertyNumber = value
				Me.SendPropertyChanged("PropertyNumber")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PropertyIsSelected", DbType:="Bit NOT NULL", UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)> _
	Public Property PropertyIsSelected() As Boolean
		Get
			Return Me._PropertyIsSelected
		End Get
		Set
			If ((Me._PropertyIsSelected = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._PropertyIsSelected = value
				Me.SendPropertyChanged("PropertyIsSelected")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Task_TaskProperty", Storage:="_Task", ThisKey:="TaskID", OtherKey:="TaskID", IsForeignKey:=true, DeleteOnNull:=true, DeleteRule:="CASCADE")> _
	Public Property Task() As Task
		Get
			Return Me._Task.Entity
		End Get
		Set
			Dim previousValue As Task = Me._Task.Entity
			' Also runs when the reference was never loaded or assigned, so assigning even an
			' equal value marks the reference as assigned.
			If ((Object.Equals(previousValue, value) = false)  _
						OrElse (Me._Task.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If ((previousValue Is Nothing)  _
							= false) Then
					' The link is cleared before this row is removed from the old task's
					' collection, so the row no longer points at a task it has left.
					Me._Task.Entity = Nothing
					previousValue.TaskProperties.Remove(Me)
				End If
				Me._Task.Entity = value
				If ((value Is Nothing)  _
							= false) Then
					value.TaskProperties.Add(Me)
					' The field is written directly because the TaskID setter would throw now that
					' the reference holds an entity.
					Me._TaskID = value.TaskID
				Else
					' Setting Task to Nothing resets the key to 0; with DeleteOnNull, LINQ to SQL
					' deletes the row on the next SubmitChanges.
					Me._TaskID = CType(Nothing, Integer)
				End If
				Me.SendPropertyChanged("Task")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.AssociationAttribute(Name:="Properties_TaskProperty", Storage:="_Properties", ThisKey:="PropertyNumber", OtherKey:="PropertyNumber", IsForeignKey:=true, DeleteOnNull:=true, DeleteRule:="CASCADE")> _
	Public Property Properties() As Properties
		Get
			Return Me._Properties.Entity
		End Get
		Set
			Dim previousValue As Properties = Me._Properties.Entity
			' Follows the same steps as Task, but for the Properties link and the PropertyNumber
			' key, including the reset to 0 when set to Nothing.
			If ((Object.Equals(previousValue, value) = false)  _
						OrElse (Me._Properties.HasLoadedOrAssignedValue = false)) Then
				Me.SendPropertyChanging
				If ((previousValue Is Nothing)  _
							= false) Then
					Me._Properties.Entity = Nothing
					previousValue.TaskProperties.Remove(Me)
				End If
				Me._Properties.Entity = value
				If ((value Is Nothing)  _
							= false) Then
					value.TaskProperties.Add(Me)
					Me._PropertyNumber = value.PropertyNumber
				Else
					Me._PropertyNumber = CType(Nothing, Integer)
				End If
				Me.SendPropertyChanged("Properties")
			End If
		End Set
	End Property
	
	Public Event PropertyChanging As Global.System.ComponentModel.PropertyChangingEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		' PropertyChangingEvent is the delegate field VB creates for the event; it is Nothing when
		' no handler is attached.
		If ((Me.PropertyChangingEvent Is Nothing)  _
					= false) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Me.PropertyChangedEvent Is Nothing)  _
					= false) Then
			RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

' Models a channel time-exception record that links an exception ID to an order-channel ID, with a
' name and a Boolean status, plus a list type for loading, converting and copying such records.
' Construction follows four paths: explicit values, the current reader row, a dictionary, or a
' source record. Setters raise OnPropertyChanged only when the value actually changes, and they
' invalidate the lazily built Items snapshot. The list owns the read loop, builds each record
' without letting it close the shared reader, and closes the reader once at the end when asked.
' PropertyInformation supplies the four properties that CreateReader exposes as columns.
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class EntityOrderChannelTimeException
	Inherits EntityBase

#Region "PRIVATE MEMBERS"

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityTimeExceptionID As Int32
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _orderChannelID As Int32
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _name As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _status As Boolean

#End Region

#Region "PUBLIC OBJECT PROPERTIES"

	Public Overridable Property EntityTimeExceptionID() As Int32
		Get
			Return _entityTimeExceptionID
		End Get
		Set(ByVal value As Int32)
			' Three OrElse cases together detect any real change to the Int32 value. For example,
			' 0 to 15 matches the first case, 15 to 0 matches the last, and 15 to 15 matches none,
			' so no event is raised.
			If Me._entityTimeExceptionID = Nothing AndAlso value <> Nothing OrElse (Not value = Nothing AndAlso Not Me._entityTimeExceptionID.Equals(value) OrElse value = Nothing AndAlso Not Me._entityTimeExceptionID = Nothing) Then
				Me._entityTimeExceptionID = value
				_items = Nothing
				OnPropertyChanged("EntityTimeExceptionID")
			End If
		End Set
	End Property

	Public Overridable Property OrderChannelID() As Int32
		Get
			Return _orderChannelID
		End Get
		Set(ByVal value As Int32)
			If Me._orderChannelID = Nothing AndAlso value <> Nothing OrElse (Not value = Nothing AndAlso Not Me._orderChannelID.Equals(value) OrElse value = Nothing AndAlso Not Me._orderChannelID = Nothing) Then
				Me._orderChannelID = value
				_items = Nothing
				OnPropertyChanged("OrderChannelID")
			End If
		End Set
	End Property

	Public Overridable Property Name() As String
		Get
			Return _name
		End Get
		Set(ByVal value As String)
			' Checking for Nothing before calling Equals avoids calling a method on a null _name.
			' The comparison is ordinal, so "A" to "a" raises PropertyChanged.
			If Me._name Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._name.Equals(value) OrElse value Is Nothing AndAlso Me._name IsNot Nothing) Then
				Me._name = value
				_items = Nothing
				OnPropertyChanged("Name")
			End If
		End Set
	End Property

	Public Overridable Property Status() As Boolean
		Get
			Return _status
		End Get
		Set(ByVal value As Boolean)
			' For Boolean, Nothing means False, so False to True matches the first case and True
			' to False matches the last. Setting the current value again raises nothing.
			If Me._status = Nothing AndAlso value <> Nothing OrElse (Not value = Nothing AndAlso Not Me._status.Equals(value) OrElse value = Nothing AndAlso Not Me._status = Nothing) Then
				Me._status = value
				_items = Nothing
				OnPropertyChanged("Status")
			End If
		End Set
	End Property

#End Region

#Region "CONSTRUCTOR(S) AND FINALIZER(s)"

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Direct field writes raise no PropertyChanged, while the copy constructor below uses the
	''' setters and does raise it.
	''' </summary>
	Public Sub New(ByVal entityTimeExceptionID As Int32, ByVal orderChannelID As Int32, ByVal name As String, ByVal status As Boolean)
		MyBase.New()
		Me._entityTimeExceptionID = entityTimeExceptionID
		Me._orderChannelID = orderChannelID
		Me._name = name
		Me._status = status
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	'''     Creates a new object from a data reader. If closeAfterRead is sent as false,
	'''     then the caller is responsible for closing the reader after calling this constructor.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		MyBase.New()

		' Only the current row is read, and Int32.MinValue is the fallback passed in, the same
		' value that Empty uses for both IDs.
		Me._entityTimeExceptionID = MxDataUtility.TryGetValueFromReader(reader, "EntityTimeExceptionID", Int32.MinValue)
		Me._orderChannelID = MxDataUtility.TryGetValueFromReader(reader, "OrderChannelID", Int32.MinValue)
		' Name falls back to Nothing here but to String.Empty in the dictionary constructor, so a
		' missing name differs by source. Status falls back to False, which is also the field
		' default.
		Me._name = MxDataUtility.TryGetValueFromReader(reader, "Name", DirectCast(Nothing, String))
		Me._status = MxDataUtility.TryGetValueFromReader(reader, "Status", False)

		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	Public Sub New(ByVal dictionary As IDictionary)
		MyBase.New()

		Me._entityTimeExceptionID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityTimeExceptionID", Int32.MinValue)
		Me._orderChannelID = MxDataUtility.TryGetValueFromDictionary(dictionary, "OrderChannelID", Int32.MinValue)
		Me._name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Name", String.Empty)
		Me._status = MxDataUtility.TryGetValueFromDictionary(dictionary, "Status", False)
	End Sub

	Public Sub New(ByVal source As EntityOrderChannelTimeException)
		MyBase.New()

		' Values go through the setters, so on this new object each ID, name or true status that
		' differs from the default raises PropertyChanged. Strings are immutable, so no mutable
		' state is shared with source.
		Me.EntityTimeExceptionID = source.EntityTimeExceptionID
		Me.OrderChannelID = source.OrderChannelID
		Me.Name = source.Name
		Me.Status = source.Status
	End Sub

#End Region

#Region "IDENTITY"

	''' <summary>
	''' Built on first access from the four fields and reset by every setter, so its values always
	''' match the current fields. XmlIgnore leaves it out of XML serialization.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' If our internal state has been reset, then recompile the items
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("EntityTimeExceptionID", _entityTimeExceptionID)
				_items.Add("OrderChannelID", _orderChannelID)
				_items.Add("Name", _name)
				_items.Add("Status", _status)
			End If

			' Return the items collection now...
			Return _items
		End Get
	End Property

#End Region

#Region "NULL OBJECT SUPPORT"

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As EntityOrderChannelTimeException
	''' <summary>
	''' A single shared instance is created lazily. Status = False on a new object matches the
	''' current value, so it raises nothing, while the two MinValue IDs and String.Empty do raise
	''' PropertyChanged.
	''' </summary>
	Public Shared ReadOnly Property [Empty]() As EntityOrderChannelTimeException
		Get
			' Lazy-load our empty object instance.
			If _empty Is Nothing Then
				Dim emptyInstance As New EntityOrderChannelTimeException()

				' Set the default properties to be null on the empty instance
				emptyInstance.EntityTimeExceptionID = Int32.MinValue
				emptyInstance.OrderChannelID = Int32.MinValue
				emptyInstance.Name = String.Empty
				emptyInstance.Status = False
				_empty = emptyInstance
			End If

			' Return the instance
			Return _empty
		End Get
	End Property

#End Region

#Region "SUPPORTING METHODS AND FUNCTIONS"

	''' <summary>
	'''     Creates a dynamic collection of property information using Reflection indicating
	'''     the Serializable Public Instance properties for this object.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		' The string names must match the property names exactly, because GetProperty returns
		' Nothing for a mismatch. The order here is the column order of CreateReader.
		Dim coll As New PropertyInfoCollection()
		With GetType(EntityOrderChannelTimeException)
			coll.Add(.GetProperty("EntityTimeExceptionID"))
			coll.Add(.GetProperty("OrderChannelID"))
			coll.Add(.GetProperty("Name"))
			coll.Add(.GetProperty("Status"))

		End With
		Return coll
	End Function

	''' <summary>
	'''     Creates a dynamic collection of property information using Reflection indicating
	'''     the Serializable Public Instance properties for this object, for use by data readers.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		' Returning what the standard PropertyInformation provides.
		Return PropertyInformation()
	End Function


#End Region

End Class

<Serializable()> _
Public Class EntityOrderChannelTimeExceptionList
	Inherits List(Of EntityOrderChannelTimeException)

#Region "CONSTRUCTOR(S) AND FINALIZER(s)"

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	'''     Creates a new object from a data reader. If closeAfterRead is sent as false,
	'''     then the caller is responsible for closing the reader after calling this constructor.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		MyBase.New()

		' Fill the list here for the time being...
		Try
			' Passing False keeps each record from closing the reader that the loop still needs
			' for its next Read.
			While reader.Read()
				Me.Add(New EntityOrderChannelTimeException(reader, False))
			End While
		Finally
			' Runs whether or not loading throws. A reader that is already closed is skipped, and
			' False leaves closing to the caller.
			If reader.IsClosed = False Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

#End Region

#Region "CONVERSION TO OTHER COLLECTIONS"

	Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
		' The new list refers to the same record objects, and only the list itself is new.
		Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray())
	End Function

#End Region

#Region "CREATING READERS FOR LISTS"

	Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityOrderChannelTimeException)
		' The reader's columns are the four properties, because ReaderPropertyInformation returns
		' the full PropertyInformation set.
		Return New MxBusinessObjectDataReader(Of EntityOrderChannelTimeException)(Me, EntityOrderChannelTimeException.ReaderPropertyInformation())
	End Function

#End Region

#Region "Copy"
	Public Function Copy() As EntityOrderChannelTimeExceptionList
		Dim newList As New EntityOrderChannelTimeExceptionList()
		For Each item As EntityOrderChannelTimeException In Me
			' Every record is rebuilt by the copy constructor, so the two lists hold separate
			' objects.
			newList.Add(New EntityOrderChannelTimeException(item))
		Next
		Return newList
	End Function

#End Region

End Class

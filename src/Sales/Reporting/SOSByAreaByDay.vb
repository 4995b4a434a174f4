' Holds one record of six values (two Long counters, an Integer ID, two strings and a date) and
' fills it from a DataRow, an IDataReader, an IDictionary or explicit arguments. Each property
' setter writes only on a real change, then clears the cached Items dictionary and raises a change
' notification. PropertyInformation gives the property order that ReaderPropertyInformation hands
' on to the list's CreateReader. SOSByAreaByDayList builds instances from a reader or a table, one
' per record, and turns them back into a base-type list or an object-backed data reader. Empty is
' a single lazily built shared instance holding the sentinel values.
Imports System
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports System.Reflection
Imports System.Data
Imports System.Data.SqlClient
Imports Brinofen.Common.Collections
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain.SQL
Imports System.Xml.Serialization
Imports System.Collections
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Namespace Sales.Reporting
	''' <summary>
	''' The fields are the only state; Items is built from them and is thrown away by any setter
	''' that changes a field.
	''' </summary>
	<Serializable()> _
	Public Class SOSByAreaByDay
		Inherits EntityBase
			
		#Region "Member Variables"
		
		''' <summary>
		''' The row, reader and dictionary constructors and Empty all use Long.MinValue as the
		''' fallback when ServiceEvents is not supplied.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _serviceEvents as Long 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _serviceTime as Long 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _registerID as Integer 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _entity as String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _tradingDate as Date 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _tradingDayOfWeek as String
		''' <summary>
		''' Backs the Empty property; it is created on first read and then shared by every caller.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As SOSByAreaByDay
		
		#End Region

		#Region "Contructors"

		''' <summary>
		''' Constructor for SOSByAreaByDay.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		
		''' <summary>
		''' Overloaded constructor
		''' </summary>
		''' <param name="serviceEvents">ServiceEvents as Long</param>
		''' <param name="serviceTime">ServiceTime as Long</param>
		''' <param name="registerID">RegisterID as Integer</param>
		''' <param name="entity">Entity as String</param>
		''' <param name="tradingDate">TradingDate as Date</param>
		''' <param name="tradingDayOfWeek">TradingDayOfWeek as String</param>
		Public Sub New(ByVal serviceEvents as Long , ByVal serviceTime as Long , ByVal registerID as Integer , ByVal entity as String, ByVal tradingDate as Date , ByVal tradingDayOfWeek as String)
			' Assigns the fields directly, so no change notification is raised; _items is still
			' Nothing, so the first Items call sees these values.
			MyBase.New()
					_serviceEvents = serviceEvents 	
					_serviceTime = serviceTime 	
					_registerID = registerID 	
					_entity = entity	
					_tradingDate = tradingDate 	
					_tradingDayOfWeek = tradingDayOfWeek	
		End Sub
		
		''' <summary>
		''' Overloaded constructor
		''' </summary>
		''' <param name="row">DataRow containing the data</param>
		Public Sub New(ByVal row As DataRow)
			MyBase.New()
			' Each column is looked up by name, with the third argument as the fallback; strings
			' fall back to Nothing here and in the reader constructor, but to String.Empty in the
			' dictionary constructor.
			_serviceEvents = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "ServiceEvents", Long.MinValue)
			_serviceTime = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "ServiceTime", Long.MinValue)
			_registerID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Integer)(row, "RegisterID", Integer.MinValue)
			_entity = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
			_tradingDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Date)(row, "TradingDate", MxConstants.DATETIME_NULL)
			_tradingDayOfWeek = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "TradingDayOfWeek", Nothing)
		End Sub
		
		''' <summary>
		''' Overloaded constructor
		''' </summary>
		''' <param name="reader">IDataReader containing the data</param>
		Public Sub New(ByVal reader As IDataReader)
			' Closes the reader after reading this single record, so this overload cannot be used
			' inside a Read loop; the list class passes False instead.
			Me.new(reader, true)
		End Sub
		
		''' <summary>
		''' Overloaded constructor
		''' </summary>
		''' <param name="reader">IDataReader containing the data</param>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			MyBase.New()
			' Reads only the record the reader is on now and never calls Read, so the caller must
			' already have advanced the reader to a row.
			_serviceEvents = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "ServiceEvents", Long.MinValue)
			_serviceTime = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "ServiceTime", Long.MinValue)
			_registerID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "RegisterID", Integer.MinValue)
			_entity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
			_tradingDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Date)(reader, "TradingDate", MxConstants.DATETIME_NULL)
			_tradingDayOfWeek = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "TradingDayOfWeek", Nothing)
			' When False the reader stays open and the caller keeps ownership of it.
			If closeAfterRead Then
				reader.Close()
			End If
		End Sub
		
		''' <summary>
		''' Overloaded constructor
		''' </summary>
		''' <param name="dictionary">IDictionary containing the data</param>
		Public Sub New(ByVal dictionary As IDictionary)
			MyBase.New()
			_serviceEvents = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ServiceEvents", Long.MinValue)
			_serviceTime = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ServiceTime", Long.MinValue)
			_registerID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "RegisterID", Integer.MinValue)
			' Missing Entity and TradingDayOfWeek become String.Empty here, not Nothing, so a
			' check for Nothing behaves differently depending on the source.
			_entity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
			_tradingDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
			_tradingDayOfWeek = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TradingDayOfWeek", String.Empty)
		End Sub

		#End Region

		#Region "PublicProperties"
		
		''' <summary>
		''' Public property for ServiceEvents.
		''' </summary>
		Public Overridable Property ServiceEvents() As Long 
			Get
				Return _serviceEvents
			End Get
			Set(ByVal value As Long)
				' A boxed Long is never Nothing, so only the Equals test decides: with
				' ServiceEvents at 5, setting 5 does nothing, while setting 7 stores it, clears
				' the cache and raises the event.
				If (CObj(_serviceEvents) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _serviceEvents.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_serviceEvents) Is Nothing) Then 'only set if the value has changed
					_serviceEvents = value
					' Clearing the cache makes the next Items call rebuild it from the new field
					' values.
					_items = Nothing
					OnPropertyChanged("ServiceEvents")
				End If 
			End Set
		End Property
			
			
		''' <summary>
		''' Public property for ServiceTime.
		''' </summary>
		Public Overridable Property ServiceTime() As Long 
			Get
				Return _serviceTime
			End Get
			Set(ByVal value As Long)
				If (CObj(_serviceTime) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _serviceTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_serviceTime) Is Nothing) Then 'only set if the value has changed
					_serviceTime = value
					_items = Nothing
					OnPropertyChanged("ServiceTime")
				End If 
			End Set
		End Property
			
			
		''' <summary>
		''' Public property for RegisterID.
		''' </summary>
		Public Overridable Property RegisterID() As Integer 
			Get
				Return _registerID
			End Get
			Set(ByVal value As Integer)
				If (CObj(_registerID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _registerID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_registerID) Is Nothing) Then 'only set if the value has changed
					_registerID = value
					_items = Nothing
					OnPropertyChanged("RegisterID")
				End If 
			End Set
		End Property
			
			
		''' <summary>
		''' Public property for Entity.
		''' </summary>
		Public Overridable Property Entity() As String
			Get
				Return _entity
			End Get
			Set(ByVal value As String)
				' String.Equals is ordinal and case-sensitive, so changing "a" to "A" counts as a
				' change, and changing Nothing to Nothing does not.
				If (_entity Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso Not _entity Is Nothing) Then 'only set if the value has changed
					_entity = value
					_items = Nothing
					OnPropertyChanged("Entity")
				End If 
			End Set
		End Property

			
		''' <summary>
		''' Public property for TradingDate.
		''' </summary>
		Public Overridable Property TradingDate() As Date 
			Get
				Return _tradingDate
			End Get
			Set(ByVal value As Date)
				' Date equality compares ticks only, so two dates with the same ticks but a
				' different Kind count as unchanged.
				If (CObj(_tradingDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _tradingDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_tradingDate) Is Nothing) Then 'only set if the value has changed
					_tradingDate = value
					_items = Nothing
					OnPropertyChanged("TradingDate")
				End If 
			End Set
		End Property
			
			
		''' <summary>
		''' Public property for TradingDayOfWeek.
		''' </summary>
		Public Overridable Property TradingDayOfWeek() As String
			Get
				Return _tradingDayOfWeek
			End Get
			Set(ByVal value As String)
				If (_tradingDayOfWeek Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _tradingDayOfWeek.Equals(value)) OrElse (value Is Nothing AndAlso Not _tradingDayOfWeek Is Nothing) Then 'only set if the value has changed
					_tradingDayOfWeek = value
					_items = Nothing
					OnPropertyChanged("TradingDayOfWeek")
				End If 
			End Set
		End Property
			
		#End Region

		#Region "Items"
		
		''' <summary>
		''' Cache for Items; Nothing means it must be rebuilt, and each setter resets it to Nothing
		''' on a real change.
		''' </summary>
		Dim _items As Dictionary(Of String, object)

		''' <summary> 
		'''Returns a dictionay of the property names and values or Me.
		''' </summary> 
		<Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, object)
			Get

				'lazy initialize when first called
				If _items Is Nothing Then
					' The keys are the same names the IDictionary constructor looks up, and the
					' values are boxed copies of the fields as they stood at build time.
					_items = new Dictionary(Of String, Object)
					_items.Add("ServiceEvents", _serviceEvents)
					_items.Add("ServiceTime", _serviceTime)
					_items.Add("RegisterID", _registerID)
					_items.Add("Entity", _entity)
					_items.Add("TradingDate", _tradingDate)
					_items.Add("TradingDayOfWeek", _tradingDayOfWeek)				
				End If

				' Returns the cached instance itself, so edits a caller makes to it stay in place
				' until a setter clears it, and they never reach the fields.
				Return _items
			End Get

		End Property
		
		#End Region

		#Region "Empty Property"
		
		Public Shared ReadOnly Property Empty() As SOSByAreaByDay
			Get

				' There is no locking, and the instance is mutable through its public setters, so
				' a change made through Empty is seen by everyone who reads Empty.
				If _empty Is Nothing Then
					Dim emptyInstance As New SOSByAreaByDay()
					With emptyInstance
						' Goes through the setters: ServiceEvents starts at 0, so setting
						' Long.MinValue counts as a change and raises the event on this new
						' object.
						.ServiceEvents = Long.MinValue
						.ServiceTime = Long.MinValue
						.RegisterID = Integer.MinValue
						.Entity = String.Empty
						.TradingDate = MxConstants.DATETIME_NULL
						.TradingDayOfWeek = String.Empty
					End With
					_empty = emptyInstance
				End If

				Return _empty
			End Get
		End Property
		
		#End Region

		#Region "PropertyInformation"
		
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim properties as New PropertyInfoCollection

			' GetProperty returns Nothing for a name with no public property, so renaming a
			' property without changing the string here puts a Nothing entry in the collection.
			With GetType(SOSByAreaByDay)
					properties.Add(.GetProperty("ServiceEvents"))
					properties.Add(.GetProperty("ServiceTime"))
					properties.Add(.GetProperty("RegisterID"))
					properties.Add(.GetProperty("Entity"))
					properties.Add(.GetProperty("TradingDate"))
					properties.Add(.GetProperty("TradingDayOfWeek"))
			End With

			Return properties
		End Function

		''' <summary>
		''' Has the same content and order as PropertyInformation, and it is what CreateReader
		''' passes on.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function

		#End Region
		
	End Class
	
		''' <summary>
		''' Strongly typed collection of SOSByAreaByDay.
		''' </summary>
		<Serializable()> _
		Public Class SOSByAreaByDayList
			Inherits List(Of SOSByAreaByDay)
			
			''' <summary>
			''' Default constructor.
			''' </summary>
			Public Sub New()
				MyBase.New()
			End Sub
			
			''' <summary>
			''' Overloaded constructor
			''' </summary>
			''' <param name="collection"></param>
			Public Sub New(ByVal collection As IEnumerable(Of SOSByAreaByDay))
				MyBase.New(collection)
			End Sub
			
			''' <summary>
			''' Overloaded constructor
			''' </summary>
			''' <param name="reader">IDataReader containing the data.</param>
			Public Sub New(ByVal reader As IDataReader)
				' Closes the reader once every record has been read.
				Me.new(reader, true)
			End Sub
			
			''' <summary>
			''' Overloaded constructor
			''' </summary>
			''' <param name="reader">IDataReader containing the data.</param>
			Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
				MyBase.New()
				
				' The Finally block runs even if building a record throws, so the close rule still
				' holds on failure.
				Try
					While reader.Read
						' False keeps each entity constructor from closing the reader that the
						' loop is still reading.
						Me.Add(New SOSByAreaByDay(reader, False))
					End While
				Finally
					' The reader is closed only when it is still open and the caller asked for it;
					' with False the caller must close it.
					If Not reader.IsClosed Then
						If closeAfterRead Then
							reader.Close()
						End If
					End If
				End Try
			
			End Sub

			''' <summary>
			''' Overloaded constructor
			''' </summary>
			''' <param name="table">DataTable containing the data.</param>
			Public Sub New(ByVal table As DataTable)
				MyBase.New()

				' Adds one entity per row in table order; an empty table gives an empty list.
				For Each row As DataRow In table.Rows
					Me.Add(New SOSByAreaByDay(row))
				Next
				
			End Sub

			''' <summary>
			''' Converts the object into a generic list of EntityBase instances.
			''' </summary>
			Public Function ToBaseList() As List(Of EntityBase)
				' The new list holds the same entity references in a separate list, so adding or
				' removing items in one list does not affect the other.
				Return New List(Of EntityBase)(Me.ToArray())
			End Function			
			
			''' <summary>
			''' Converts the object into a strongly typed data reader.
			''' </summary>
			Public Function CreateReader() As MxBusinessObjectDataReader(Of SOSByAreaByDay)
				' The list and the property order from ReaderPropertyInformation are all the
				' reader is given.
				Return New MxBusinessObjectDataReader(Of SOSByAreaByDay)(Me, SOSByAreaByDay.ReaderPropertyInformation)
			End Function
			
		End Class

End Namespace

' Defines an entity that holds nine financial-group fields, and a list type that builds many of
' these entities from a data reader. An entity can be filled from constructor arguments, from the
' current row of an IDataReader, or from an IDictionary. Each source supplies a fallback value for
' each field it cannot provide. Property setters act only on a real change: they store the value,
' drop the cached Items dictionary so it is rebuilt from the fields on the next read, and raise
' OnPropertyChanged. The list maps one entity per row and can expose itself again as a reader
' through the properties named in PropertyInformation.
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Xml
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports System.Configuration

Namespace CashManagement
	''' <summary>
	''' Serializable entity derived from EntityBase. Its fields are reached through Overridable
	''' properties whose setters keep the Items cache and the change notifications in step with the
	''' stored values.
	''' </summary>
	<Serializable()> Public Class FinancialGroupHierarchy
		Inherits EntityBase


		''' <summary>
		''' The backing fields are hidden from the debugger so only the properties show.
		''' Constructors write these fields directly and bypass the setters, so no change
		''' notification is raised while an instance is being built.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _financialGroupID As Short
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _operationEnum As Byte
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As Short
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _active As Boolean
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _status As Byte
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _functionEnum As Byte
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zoneID As Integer
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _parentFinancialGroupID As Short


		#Region " Constructors "


		''' <summary>
		''' Leaves every field at its CLR default (0, Nothing, False), which is not the same as
		''' Empty: FinancialGroupID is 0 here but -32768 (Short.MinValue) on Empty. XmlSerializer
		''' needs a public parameterless constructor like this one.
		''' </summary>
		Public Sub New()
		End Sub


		''' <summary>
		''' Copies the arguments straight into the fields, with no checks and no change events.
		''' </summary>
		Public Sub New(ByVal financialGroupID As Short, ByVal description As String, ByVal operationEnum As Byte, ByVal sortOrder As Short, ByVal active As Boolean, ByVal status As Byte, ByVal functionEnum As Byte, ByVal zoneID As Integer, ByVal parentFinancialGroupID As Short)
			_financialGroupID = financialGroupID
			_description = description
			_operationEnum = operationEnum
			_sortOrder = sortOrder
			_active = active
			_status = status
			_functionEnum = functionEnum
			_zoneID = zoneID
			_parentFinancialGroupID = parentFinancialGroupID
		End Sub


		''' <summary>
		''' Single-row form: it maps the current row and then closes the reader, so it suits a query
		''' that returns one record.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)

		End Sub


		''' <summary>
		''' Maps the row the reader is already positioned on. It does not call Read, so the caller
		''' must advance the reader first. Each column passes DataHelper a fallback for its type:
		''' Short.MinValue, Byte.MinValue, Integer.MinValue, False, or Nothing for Description.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			_financialGroupID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "FinancialGroupID", Short.MinValue)
			_description = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
			_operationEnum = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "OperationEnum", Byte.MinValue)
			_sortOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "SortOrder", Short.MinValue)
			_active = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Active", False)
			_status = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Status", Byte.MinValue)
			_functionEnum = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "FunctionEnum", Byte.MinValue)
			_zoneID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ZoneID", Integer.MinValue)
			_parentFinancialGroupID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ParentFinancialGroupID", Short.MinValue)
			' Callers pass False when more rows follow, as the list constructor does, because
			' closing here would end the enumeration after the first row.
			If closeAfterRead Then
				reader.Close()
			End If

		End Sub


		''' <summary>
		''' Same mapping from a dictionary keyed by field name. The one difference is that
		''' Description falls back to String.Empty instead of Nothing, which matches Empty.
		''' </summary>
		Public Sub New (ByVal dictionary As IDictionary)
			_financialGroupID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "FinancialGroupID", Short.MinValue)
			_description = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
			_operationEnum = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OperationEnum", Byte.MinValue)
			_sortOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "SortOrder", Short.MinValue)
			_active = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Active", False)
			_status = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Status", Byte.MinValue)
			_functionEnum = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "FunctionEnum", Byte.MinValue)
			_zoneID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ZoneID", Integer.MinValue)
			_parentFinancialGroupID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ParentFinancialGroupID", Short.MinValue)
		End Sub


		#End Region


		#Region " Public Properties "


		''' <summary>
		''' Lazily built snapshot of the field values keyed by property name. Nothing means the
		''' snapshot is stale, and every setter resets it to Nothing when a value actually changes.
		''' </summary>
		Private _items As Dictionary(Of String, Object)
		<XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				' The dictionary is rebuilt only when absent, so repeated reads return the same
				' instance until a setter clears it. Add cannot meet a duplicate key here, because
				' the dictionary is new and the nine keys are distinct.
				If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)
					_items.Add("FinancialGroupID", _financialGroupID)
					_items.Add("Description", _description)
					_items.Add("OperationEnum", _operationEnum)
					_items.Add("SortOrder", _sortOrder)
					_items.Add("Active", _active)
					_items.Add("Status", _status)
					_items.Add("FunctionEnum", _functionEnum)
					_items.Add("ZoneID", _zoneID)
					_items.Add("ParentFinancialGroupID", _parentFinancialGroupID)
				End If
				Return _items
			End Get
		End Property
		''' <summary>
		''' Shared sentinel instance, created on first access. Every caller gets the same object, so
		''' a change made through its setters is seen by all of them.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As FinancialGroupHierarchy
		Public Shared ReadOnly Property Empty() As FinancialGroupHierarchy
			Get
				' Values go through the property setters, so only a change from the constructor
				' default raises OnPropertyChanged. For example, FinancialGroupID going from 0 to
				' -32768 fires an event, while Status staying at Byte.MinValue (0) and Active
				' staying False do not.
				If _empty Is Nothing Then
					Dim emptyInstance As New FinancialGroupHierarchy
					With emptyInstance
						.FinancialGroupID = Short.MinValue
						.Description = String.Empty
						.OperationEnum = Byte.MinValue
						.SortOrder = Short.MinValue
						.Active = False
						.Status = Byte.MinValue
						.FunctionEnum = Byte.MinValue
						.ZoneID = Integer.MinValue
						.ParentFinancialGroupID = Short.MinValue

					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property
		''' <summary>
		''' Builds a new collection on each call by looking up the properties by name, in a fixed
		''' order. GetProperty returns Nothing for a name that matches no public property, so these
		''' strings must follow any property rename.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim propertyInfos As New PropertyInfoCollection
			With GetType(FinancialGroupHierarchy)
				propertyInfos.Add(.GetProperty("FinancialGroupID"))
				propertyInfos.Add(.GetProperty("Description"))
				propertyInfos.Add(.GetProperty("OperationEnum"))
				propertyInfos.Add(.GetProperty("SortOrder"))
				propertyInfos.Add(.GetProperty("Active"))
				propertyInfos.Add(.GetProperty("Status"))
				propertyInfos.Add(.GetProperty("FunctionEnum"))
				propertyInfos.Add(.GetProperty("ZoneID"))
				propertyInfos.Add(.GetProperty("ParentFinancialGroupID"))

			End With
			Return propertyInfos
		End Function
		''' <summary>
		''' Returns the same property set as PropertyInformation. The list's CreateReader uses it to
		''' describe the entity to its data reader.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function


		Public Overridable Property FinancialGroupID() As Short
			Get
				Return _financialGroupID
			End Get
			Set (ByVal value As Short)
				' A boxed Short is never Nothing, so only the middle clause can be True and the
				' test reduces to Not _financialGroupID.Equals(value). Setting 5 over 5 does
				' nothing; setting 7 over 5 stores 7, clears Items and raises the event. The
				' remaining value-type setters use the same pattern.
				If CObj(_financialGroupID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					Not CObj(value) Is Nothing AndAlso Not _financialGroupID.Equals(value) OrElse _
					CObj(value) Is Nothing AndAlso Not CObj(_financialGroupID) Is Nothing Then
					_financialGroupID = value
					' Clearing the cache is what keeps Items in step with the field; without it,
					' Items would go on reporting the old value.
					_items = Nothing
					' Raised after both the field and the cache are updated, so a handler that
					' reads the property or Items sees the new value.
					OnPropertyChanged("FinancialGroupID")
				End If
			End Set
		End Property

		Public Overridable Property Description() As String
			Get
				Return _description
			End Get
			Set (ByVal value As String)
				' The string comparison handles Nothing on both sides. Nothing to "A" passes the
				' first clause, "A" to Nothing the third, and "a" to "A" the second, because
				' String.Equals is ordinal and case-sensitive. The clause order means
				' _description.Equals never runs on Nothing.
				If _description Is Nothing AndAlso Not value Is Nothing OrElse _
					Not value Is Nothing AndAlso Not _description.Equals(value) OrElse _
					value Is Nothing AndAlso Not _description Is Nothing Then
					_description = value
					_items = Nothing
					OnPropertyChanged("Description")
				End If
			End Set
		End Property

		Public Overridable Property OperationEnum() As Byte
			Get
				Return _operationEnum
			End Get
			Set (ByVal value As Byte)
				If CObj(_operationEnum) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					Not CObj(value) Is Nothing AndAlso Not _operationEnum.Equals(value) OrElse _
					CObj(value) Is Nothing AndAlso Not CObj(_operationEnum) Is Nothing Then
					_operationEnum = value
					_items = Nothing
					OnPropertyChanged("OperationEnum")
				End If
			End Set
		End Property

		Public Overridable Property SortOrder() As Short
			Get
				Return _sortOrder
			End Get
			Set (ByVal value As Short)
				If CObj(_sortOrder) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					Not CObj(value) Is Nothing AndAlso Not _sortOrder.Equals(value) OrElse _
					CObj(value) Is Nothing AndAlso Not CObj(_sortOrder) Is Nothing Then
					_sortOrder = value
					_items = Nothing
					OnPropertyChanged("SortOrder")
				End If
			End Set
		End Property

		''' <summary>
		''' For the Boolean, True over False stores the value and notifies, while False over False
		''' leaves everything as it is.
		''' </summary>
		Public Overridable Property Active() As Boolean
			Get
				Return _active
			End Get
			Set (ByVal value As Boolean)
				If CObj(_active) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					Not CObj(value) Is Nothing AndAlso Not _active.Equals(value) OrElse _
					CObj(value) Is Nothing AndAlso Not CObj(_active) Is Nothing Then
					_active = value
					_items = Nothing
					OnPropertyChanged("Active")
				End If
			End Set
		End Property

		Public Overridable Property Status() As Byte
			Get
				Return _status
			End Get
			Set (ByVal value As Byte)
				If CObj(_status) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					Not CObj(value) Is Nothing AndAlso Not _status.Equals(value) OrElse _
					CObj(value) Is Nothing AndAlso Not CObj(_status) Is Nothing Then
					_status = value
					_items = Nothing
					OnPropertyChanged("Status")
				End If
			End Set
		End Property

		Public Overridable Property FunctionEnum() As Byte
			Get
				Return _functionEnum
			End Get
			Set (ByVal value As Byte)
				If CObj(_functionEnum) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					Not CObj(value) Is Nothing AndAlso Not _functionEnum.Equals(value) OrElse _
					CObj(value) Is Nothing AndAlso Not CObj(_functionEnum) Is Nothing Then
					_functionEnum = value
					_items = Nothing
					OnPropertyChanged("FunctionEnum")
				End If
			End Set
		End Property

		Public Overridable Property ZoneID() As Integer
			Get
				Return _zoneID
			End Get
			Set (ByVal value As Integer)
				' Integer.MinValue (-2147483648) is the fallback every constructor path uses for
				' ZoneID, so comparisons against that value identify an unset zone.
				If CObj(_zoneID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					Not CObj(value) Is Nothing AndAlso Not _zoneID.Equals(value) OrElse _
					CObj(value) Is Nothing AndAlso Not CObj(_zoneID) Is Nothing Then
					_zoneID = value
					_items = Nothing
					OnPropertyChanged("ZoneID")
				End If
			End Set
		End Property

		Public Overridable Property ParentFinancialGroupID() As Short
			Get
				Return _parentFinancialGroupID
			End Get
			Set (ByVal value As Short)
				' Short.MinValue (-32768) is the fallback for a missing parent ID on every
				' non-default construction path, the same as FinancialGroupID.
				If CObj(_parentFinancialGroupID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
					Not CObj(value) Is Nothing AndAlso Not _parentFinancialGroupID.Equals(value) OrElse _
					CObj(value) Is Nothing AndAlso Not CObj(_parentFinancialGroupID) Is Nothing Then
					_parentFinancialGroupID = value
					_items = Nothing
					OnPropertyChanged("ParentFinancialGroupID")
				End If
			End Set
		End Property

		#End Region

	End Class
End Namespace


Namespace CashManagement
''' <summary>
''' Ordered list of FinancialGroupHierarchy entities that can be filled from a data reader.
''' </summary>
<Serializable()> _
Public Class FinancialGroupHierarchyList
	Inherits List(Of FinancialGroupHierarchy)
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Copies the entity references from collection; the entity objects themselves are shared, not
	''' cloned.
	''' </summary>
	Public Sub New(collection As IEnumerable(Of FinancialGroupHierarchy))
		MyBase.New(collection)
	End Sub
	''' <summary>
	''' Reads all remaining rows and then closes the reader.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			' Each row is mapped with closeAfterRead set to False, so the entity leaves the reader
			' open for the next Read. An empty result simply leaves the list empty.
			While reader.Read()
				Me.Add(New FinancialGroupHierarchy(reader, False))
			End While
		Finally
			' Runs even if mapping a row throws, so a reader handed over with closeAfterRead True
			' is closed either way, and the IsClosed check avoids closing it twice. With False,
			' the caller keeps ownership of the reader.
			If Not reader.IsClosed AndAlso closeAfterRead Then
				reader.Close()
			End If
		End Try
	End Sub
	''' <summary>
	''' Returns a new list typed as the base class that holds the same entity instances. Edits to an
	''' entity show through both lists, but adding or removing items affects only one of them.
	''' </summary>
	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

	''' <summary>
	''' Exposes the list as a data reader over the properties from ReaderPropertyInformation, which
	''' is the reverse direction of the reader constructor.
	''' </summary>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of FinancialGroupHierarchy)
		Return New MxBusinessObjectDataReader(Of FinancialGroupHierarchy)(Me, FinancialGroupHierarchy.ReaderPropertyInformation())
	End Function
End Class
End Namespace

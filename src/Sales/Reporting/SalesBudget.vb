' Holds one record of eleven values (a name, a Long ID, a start and end date, three budget-related
' decimals, two sales decimals, a fiscal-year string and a period number) and fills it from a
' DataRow, an IDataReader, an IDictionary or explicit arguments. Property setters store a value
' only when it differs, then clear the cached Items dictionary and raise a change notification.
' PropertyInformation fixes the property order that ReaderPropertyInformation gives to the list's
' CreateReader. SalesBudgetList builds one instance per reader record or table row and exposes the
' set as a base-type list or a data reader. Empty is a lazily built shared instance holding zeros,
' empty strings and the date sentinel.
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
	''' Nothing is computed from other fields; every value, VarianceBudget included, is only what
	''' the source or caller supplies.
	''' </summary>
	<Serializable()> _
	Public Class SalesBudget
		Inherits EntityBase

		#Region "Member Variables"

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _entity as String
		''' <summary>
		''' The numeric fields start at 0 from their initializers, and the row, reader and
		''' dictionary constructors also fall back to 0, so a missing EntityID cannot be told apart
		''' from a stored 0.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _entityID as Long = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _startDate as Date
		''' <summary>
		''' The dates have no initializer; the row, reader and dictionary constructors fall back to
		''' MxConstants.DATETIME_NULL instead.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _endDate as Date
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _budget as Decimal = 0
		''' <summary>
		''' The property, column and key are all spelled PrevBudge, and every lookup by name here
		''' must use that exact spelling.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _prevBudge as Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _fiscalYear as String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _periodNo as Integer
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _sales_Current as Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _sales_prev1 as Decimal = 0
		''' <summary>
		''' Is stored as given, not derived from Budget and Sales_Current; setting Budget leaves
		''' VarianceBudget unchanged.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _varianceBudget as Decimal = 0
		''' <summary>
		''' Backs the Empty property; it is created on first read and then shared by every caller.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As SalesBudget

		#End Region

		#Region "Contructors"

		''' <summary>
		''' Constructor for SalesBudget.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Overloaded constructor
		''' </summary>
		''' <param name="entity">Entity as String</param>
		''' <param name="entityID">EntityID as Long</param>
		''' <param name="startDate">StartDate as Date</param>
		''' <param name="endDate">EndDate as Date</param>
		''' <param name="budget">Budget as Decimal</param>
		''' <param name="prevBudge">PrevBudge as Decimal</param>
		''' <param name="fiscalYear">FiscalYear as String</param>
		''' <param name="periodNo">PeriodNo as Integer</param>
		''' <param name="sales_Current">Sales_Current as Decimal</param>
		''' <param name="sales_prev1">Sales_prev1 as Decimal</param>
		''' <param name="varianceBudget">VarianceBudget as Decimal</param>
		Public Sub New(ByVal entity as String, ByVal entityID as Long, ByVal startDate as Date, ByVal endDate as Date, ByVal budget as Decimal, ByVal prevBudge as Decimal, ByVal fiscalYear as String, ByVal periodNo as Integer, ByVal sales_Current as Decimal, ByVal sales_prev1 as Decimal, ByVal varianceBudget as Decimal)
			' Writes the fields directly, bypassing the setters, so no change notification is
			' raised; _items is still Nothing at this point.
			MyBase.New()
			_entity = entity
			_entityID = entityID
			_startDate = startDate
			_endDate = endDate
			_budget = budget
			_prevBudge = prevBudge
			_fiscalYear = fiscalYear
			_periodNo = periodNo
			_sales_Current = sales_Current
			_sales_prev1 = sales_prev1
			_varianceBudget = varianceBudget
		End Sub

		''' <summary>
		''' Overloaded constructor
		''' </summary>
		''' <param name="row">DataRow containing the data</param>
		Public Sub New(ByVal row As DataRow)
			MyBase.New()
			' Reads each column by name with the third argument as the fallback; strings fall back
			' to Nothing here and in the reader constructor, but to String.Empty in the dictionary
			' constructor.
			_entity = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
			_entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "EntityID", 0)
			_startDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Date)(row, "StartDate", MxConstants.DATETIME_NULL)
			_endDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Date)(row, "EndDate", MxConstants.DATETIME_NULL)
			_budget = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "Budget", 0)
			_prevBudge = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "PrevBudge", 0)
			_fiscalYear = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "FiscalYear", Nothing)
			_periodNo = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Integer)(row, "PeriodNo", 0)
			_sales_Current = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sales_Current", 0)
			_sales_prev1 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sales_prev1", 0)
			_varianceBudget = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "VarianceBudget", 0)
		End Sub

		''' <summary>
		''' Overloaded constructor
		''' </summary>
		''' <param name="reader">IDataReader containing the data</param>
		Public Sub New(ByVal reader As IDataReader)
			' Closes the reader after this one record, so this overload is not suited to a Read
			' loop; SalesBudgetList passes False instead.
			Me.new(reader, true)
		End Sub

		''' <summary>
		''' Overloaded constructor
		''' </summary>
		''' <param name="reader">IDataReader containing the data</param>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			MyBase.New()
			' Reads only the reader's current record without calling Read, so the caller must have
			' positioned the reader on a row first.
			_entity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
			_entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", 0)
			_startDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Date)(reader, "StartDate", MxConstants.DATETIME_NULL)
			_endDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Date)(reader, "EndDate", MxConstants.DATETIME_NULL)
			_budget = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Budget", 0)
			_prevBudge = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PrevBudge", 0)
			_fiscalYear = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "FiscalYear", Nothing)
			_periodNo = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "PeriodNo", 0)
			_sales_Current = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Sales_Current", 0)
			_sales_prev1 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Sales_prev1", 0)
			_varianceBudget = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "VarianceBudget", 0)
			' With False the reader stays open and remains the caller's to close.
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
			' Entity and FiscalYear fall back to String.Empty here, not Nothing, so a check for
			' Nothing behaves differently depending on which constructor built the object.
			_entity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
			_entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", 0)
			_startDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
			_endDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
			_budget = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Budget", 0)
			_prevBudge = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PrevBudge", 0)
			_fiscalYear = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FiscalYear", String.Empty)
			_periodNo = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PeriodNo", 0)
			_sales_Current = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales_Current", 0)
			_sales_prev1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales_prev1", 0)
			_varianceBudget = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "VarianceBudget", 0)
		End Sub

		#End Region

		#Region "PublicProperties"

		''' <summary>
		''' Public property for Entity.
		''' </summary>
		Public Overridable Property Entity() As String
			Get
				Return _entity
			End Get
			Set(ByVal value As String)
				' Uses ordinal, case-sensitive String.Equals: "x" to "X" is a change, and Nothing
				' to Nothing is not.
				If (_entity Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso Not _entity Is Nothing) Then 'only set if the value has changed
					_entity = value
					_items = Nothing
					OnPropertyChanged("Entity")
				End If 
			End Set
		End Property


		''' <summary>
		''' Public property for EntityID.
		''' </summary>
		Public Overridable Property EntityID() As Long
			Get
				Return _entityID
			End Get
			Set(ByVal value As Long)
				' A boxed Long is never Nothing, so only the Equals test decides: with EntityID at
				' 12, setting 12 does nothing, while setting 13 stores it, clears the cache and
				' raises EntityID.
				If (CObj(_entityID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing) Then 'only set if the value has changed
					_entityID = value
					' Forces Items to rebuild on its next read, so it never serves a stale
					' EntityID.
					_items = Nothing
					OnPropertyChanged("EntityID")
				End If 
			End Set
		End Property


		''' <summary>
		''' Public property for StartDate.
		''' </summary>
		Public Overridable Property StartDate() As Date
			Get
				Return _startDate
			End Get
			Set(ByVal value As Date)
				' Date equality compares ticks only, so a value that differs only in Kind is
				' treated as unchanged and not stored.
				If (CObj(_startDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _startDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_startDate) Is Nothing) Then 'only set if the value has changed
					_startDate = value
					_items = Nothing
					OnPropertyChanged("StartDate")
				End If 
			End Set
		End Property


		''' <summary>
		''' Public property for EndDate.
		''' </summary>
		Public Overridable Property EndDate() As Date
			Get
				Return _endDate
			End Get
			Set(ByVal value As Date)
				If (CObj(_endDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _endDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_endDate) Is Nothing) Then 'only set if the value has changed
					_endDate = value
					_items = Nothing
					OnPropertyChanged("EndDate")
				End If 
			End Set
		End Property


		''' <summary>
		''' Public property for Budget.
		''' </summary>
		Public Overridable Property Budget() As Decimal
			Get
				Return _budget
			End Get
			Set(ByVal value As Decimal)
				' Decimal equality ignores scale: with Budget at 1.0, setting 1.00 is not a
				' change, and the stored value keeps its scale of 1.0.
				If (CObj(_budget) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _budget.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_budget) Is Nothing) Then 'only set if the value has changed
					_budget = value
					_items = Nothing
					OnPropertyChanged("Budget")
				End If 
			End Set
		End Property


		''' <summary>
		''' Public property for PrevBudge.
		''' </summary>
		Public Overridable Property PrevBudge() As Decimal
			Get
				Return _prevBudge
			End Get
			Set(ByVal value As Decimal)
				If (CObj(_prevBudge) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _prevBudge.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_prevBudge) Is Nothing) Then 'only set if the value has changed
					_prevBudge = value
					_items = Nothing
					OnPropertyChanged("PrevBudge")
				End If 
			End Set
		End Property


		''' <summary>
		''' Public property for FiscalYear.
		''' </summary>
		Public Overridable Property FiscalYear() As String
			Get
				Return _fiscalYear
			End Get
			Set(ByVal value As String)
				' A change from Nothing to String.Empty counts as a change, so objects built from
				' a row and from a dictionary can raise FiscalYear events differently for the same
				' missing data.
				If (_fiscalYear Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _fiscalYear.Equals(value)) OrElse (value Is Nothing AndAlso Not _fiscalYear Is Nothing) Then 'only set if the value has changed
					_fiscalYear = value
					_items = Nothing
					OnPropertyChanged("FiscalYear")
				End If 
			End Set
		End Property


		''' <summary>
		''' Public property for PeriodNo.
		''' </summary>
		Public Overridable Property PeriodNo() As Integer
			Get
				Return _periodNo
			End Get
			Set(ByVal value As Integer)
				If (CObj(_periodNo) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _periodNo.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_periodNo) Is Nothing) Then 'only set if the value has changed
					_periodNo = value
					_items = Nothing
					OnPropertyChanged("PeriodNo")
				End If 
			End Set
		End Property


		''' <summary>
		''' Public property for Sales_Current.
		''' </summary>
		Public Overridable Property Sales_Current() As Decimal
			Get
				Return _sales_Current
			End Get
			Set(ByVal value As Decimal)
				If (CObj(_sales_Current) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _sales_Current.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_sales_Current) Is Nothing) Then 'only set if the value has changed
					_sales_Current = value
					_items = Nothing
					OnPropertyChanged("Sales_Current")
				End If 
			End Set
		End Property


		''' <summary>
		''' Public property for Sales_prev1.
		''' </summary>
		Public Overridable Property Sales_prev1() As Decimal
			Get
				Return _sales_prev1
			End Get
			Set(ByVal value As Decimal)
				If (CObj(_sales_prev1) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _sales_prev1.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_sales_prev1) Is Nothing) Then 'only set if the value has changed
					_sales_prev1 = value
					_items = Nothing
					OnPropertyChanged("Sales_prev1")
				End If 
			End Set
		End Property


		''' <summary>
		''' Public property for VarianceBudget.
		''' </summary>
		Public Overridable Property VarianceBudget() As Decimal
			Get
				Return _varianceBudget
			End Get
			Set(ByVal value As Decimal)
				' The same value-only check as the other decimals applies, and a change here does
				' not touch any other field.
				If (CObj(_varianceBudget) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _varianceBudget.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_varianceBudget) Is Nothing) Then 'only set if the value has changed
					_varianceBudget = value
					_items = Nothing
					OnPropertyChanged("VarianceBudget")
				End If 
			End Set
		End Property


		#End Region

		#Region "Items"

		''' <summary>
		''' Cache for Items; Nothing means it must be rebuilt, and each setter resets it on a real
		''' change.
		''' </summary>
		Dim _items As Dictionary(Of String, Object)

		''' <summary>
		''' Returns a dictionay of the property names and values or Me.
		''' </summary>
		<Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get

				'lazy initialize when first called
				If _items Is Nothing Then
					' The keys match the names the IDictionary constructor reads, and each value
					' is a boxed copy of the field as it stood when the dictionary was built.
					_items = New Dictionary(Of String, Object)
					_items.Add("Entity", _entity)
					_items.Add("EntityID", _entityID)
					_items.Add("StartDate", _startDate)
					_items.Add("EndDate", _endDate)
					_items.Add("Budget", _budget)
					_items.Add("PrevBudge", _prevBudge)
					_items.Add("FiscalYear", _fiscalYear)
					_items.Add("PeriodNo", _periodNo)
					_items.Add("Sales_Current", _sales_Current)
					_items.Add("Sales_prev1", _sales_prev1)
					_items.Add("VarianceBudget", _varianceBudget)
				End If

				' Returns the cached object itself, so a caller's edits to it remain until a
				' setter clears it, and they never change the fields.
				Return _items
			End Get

		End Property

		#End Region

		#Region "Empty Property"

		Public Shared ReadOnly Property Empty() As SalesBudget
			Get

				' There is no locking here, and the setters are public, so any change made through
				' Empty is seen by every later reader of Empty.
				If _empty Is Nothing Then
					Dim emptyInstance As New SalesBudget()
					With emptyInstance
						' Entity starts as Nothing, so setting String.Empty is a real change and
						' raises Entity on this new object.
						.Entity = String.Empty
						' The field initializer already holds 0, so this setter call and the other
						' zero assignments below find no change and raise no event.
						.EntityID = 0
						.StartDate = MxConstants.DATETIME_NULL
						.EndDate = MxConstants.DATETIME_NULL
						.Budget = 0
						.PrevBudge = 0
						.FiscalYear = String.Empty
						.PeriodNo = 0
						.Sales_Current = 0
						.Sales_prev1 = 0
						.VarianceBudget = 0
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

			' GetProperty returns Nothing for a name with no public property, so a rename that
			' misses the string here adds a Nothing entry.
			With GetType(SalesBudget)
				properties.Add(.GetProperty("Entity"))
				properties.Add(.GetProperty("EntityID"))
				properties.Add(.GetProperty("StartDate"))
				properties.Add(.GetProperty("EndDate"))
				properties.Add(.GetProperty("Budget"))
				properties.Add(.GetProperty("PrevBudge"))
				properties.Add(.GetProperty("FiscalYear"))
				properties.Add(.GetProperty("PeriodNo"))
				properties.Add(.GetProperty("Sales_Current"))
				properties.Add(.GetProperty("Sales_prev1"))
				properties.Add(.GetProperty("VarianceBudget"))
			End With

			Return properties
		End Function

		''' <summary>
		''' Returns the same collection content and order as PropertyInformation, which is what
		''' CreateReader passes on.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function

		#End Region

	End Class

	''' <summary>
	''' Strongly typed collection of SalesBudget.
	''' </summary>
	<Serializable()> _
	Public Class SalesBudgetList
		Inherits List(Of SalesBudget)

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
		Public Sub New(ByVal collection As IEnumerable(Of SalesBudget))
			MyBase.New(collection)
		End Sub

		''' <summary>
		''' Overloaded constructor
		''' </summary>
		''' <param name="reader">IDataReader containing the data.</param>
		Public Sub New(ByVal reader As IDataReader)
			' Closes the reader once all records have been read.
			Me.new(reader, true)
		End Sub

		''' <summary>
		''' Overloaded constructor
		''' </summary>
		''' <param name="reader">IDataReader containing the data.</param>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			MyBase.New()

			' The Finally block applies the close rule even when building a record throws partway
			' through the loop.
			Try
				While reader.Read
					' False stops each SalesBudget from closing the reader that this loop is still
					' reading.
					Me.Add(New SalesBudget(reader, False))
				End While
			Finally
				' The reader is closed only if it is still open and the caller asked for it;
				' otherwise the caller must close it.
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

			' Adds one SalesBudget per row in table order; a table with no rows gives an empty
			' list.
			For Each row As DataRow In table.Rows
				Me.Add(New SalesBudget(row))
			Next

		End Sub

		''' <summary>
		''' Converts the object into a generic list of EntityBase instances.
		''' </summary>
		Public Function ToBaseList() As List(Of EntityBase)
			' Copies the references into a new list, so both lists share the same SalesBudget
			' objects but changes to the membership of one list do not affect the other.
			Return New List(Of EntityBase)(Me.ToArray())
		End Function

		''' <summary>
		''' Converts the object into a strongly typed data reader.
		''' </summary>
		Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesBudget)
			' This list and the property order from ReaderPropertyInformation are the only inputs
			' the reader gets.
			Return New MxBusinessObjectDataReader(Of SalesBudget)(Me, SalesBudget.ReaderPropertyInformation)
		End Function

	End Class

End Namespace

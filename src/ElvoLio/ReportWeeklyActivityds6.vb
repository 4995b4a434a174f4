' Holds one row of weekly activity report figures: decimal counts, sales totals and their paired
' ...Per values, plus the trading date as text. An instance can be filled from constructor
' arguments, a DataRow, the current record of an IDataReader or an IDictionary, and any value the
' source does not supply gets the default passed to MxDataUtility. Every property setter clears
' the cached name-to-value dictionary, so the Items property rebuilds it from the fields on its
' next read. ReportWeeklyActivityds6List builds instances from a whole reader or DataTable. It can
' also expose itself as a data reader whose columns follow the order from PropertyInformation.
Imports RENVATEC.Utilities

Namespace ElvoLio
    ''' <summary>
    ''' Represents a ReportWeeklyActivityds6 object
    ''' </summary>
    <Serializable()> _
	Public Class ReportWeeklyActivityds6
		Inherits MxBusinessObject
		
#Region " Private Members "

		''' <summary>
		''' All decimal fields start at zero, so an object made with the parameterless constructor
		''' reports zero for every figure until something is assigned.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _counterCount As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _counterCountPer As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _pizzaCount As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesItemQuantity As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalOnlinePickupCount As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalPickupCount As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalOnlineDelCount As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalDeliveryCount As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _ready2GoCount As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _other As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _otherPer As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalOnlinePickupCountPer As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalPickupCountPer As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalOnlineDelCountPer As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _totalDeliveryCountPer As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _ready2GoCountPer As System.Decimal = decimal.Zero
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesTotal As System.Decimal = decimal.Zero
		
		''' <summary>
		''' Unlike the decimal fields, the trading date starts as Nothing rather than an empty
		''' string.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _tradingDate As System.String
		
		''' <summary>
		''' Backing field for the shared Empty instance; it stays Nothing until Empty is first read
		''' and is then reused for the life of the process.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As ReportWeeklyActivityds6

		''' <summary>
		''' Cache for the Items property; Nothing means it must be rebuilt from the current field
		''' values on the next read.
		''' </summary>
		Private _items As Dictionary(Of String, Object)
    #End Region
    #Region " Public Properties "
		
        ''' <summary>
        ''' Every property here follows the same pattern: the getter returns the backing field and
        ''' the setter stores the value and drops the Items cache.
        ''' </summary>
        Public Overridable Property CounterCount() As System.Decimal
			Get
				return _counterCount
			End Get
			Set
				_counterCount = value
				' Clearing the cache keeps Items in step with the fields; without it, Items would
				' go on returning the value from before this assignment.
				_items = Nothing
			End Set
        End Property

        Public Overridable Property CounterCountPer() As System.Decimal
			Get
				return _counterCountPer
			End Get
			Set
				_counterCountPer = value
				_items = Nothing
			End Set
        End Property

        Public Overridable Property PizzaCount() As System.Decimal
			Get
				return _pizzaCount
			End Get
			Set
				_pizzaCount = value
				_items = Nothing
			End Set
        End Property

        Public Overridable Property SalesItemQuantity() As System.Decimal
			Get
				return _salesItemQuantity
			End Get
			Set
				_salesItemQuantity = value
				_items = Nothing
			End Set
        End Property

        Public Overridable Property TotalOnlinePickupCount() As System.Decimal
			Get
				return _totalOnlinePickupCount
			End Get
			Set
				_totalOnlinePickupCount = value
				_items = Nothing
			End Set
        End Property

        Public Overridable Property TotalPickupCount() As System.Decimal
			Get
				return _totalPickupCount
			End Get
			Set
				_totalPickupCount = value
				_items = Nothing
			End Set
        End Property

        Public Overridable Property TotalOnlineDelCount() As System.Decimal
			Get
				return _totalOnlineDelCount
			End Get
			Set
				_totalOnlineDelCount = value
				_items = Nothing
			End Set
        End Property

        Public Overridable Property TotalDeliveryCount() As System.Decimal
			Get
				return _totalDeliveryCount
			End Get
			Set
				_totalDeliveryCount = value
				_items = Nothing
			End Set
        End Property

        Public Overridable Property Ready2GoCount() As System.Decimal
			Get
				return _ready2GoCount
			End Get
			Set
				_ready2GoCount = value
				_items = Nothing
			End Set
        End Property

        Public Overridable Property Other() As System.Decimal
			Get
				return _other
			End Get
			Set
				_other = value
				_items = Nothing
			End Set
        End Property

        Public Overridable Property OtherPer() As System.Decimal
			Get
				return _otherPer
			End Get
			Set
				_otherPer = value
				_items = Nothing
			End Set
        End Property

        Public Overridable Property TotalOnlinePickupCountPer() As System.Decimal
			Get
				return _totalOnlinePickupCountPer
			End Get
			Set
				_totalOnlinePickupCountPer = value
				_items = Nothing
			End Set
        End Property

        Public Overridable Property TotalPickupCountPer() As System.Decimal
			Get
				return _totalPickupCountPer
			End Get
			Set
				_totalPickupCountPer = value
				_items = Nothing
			End Set
        End Property

        Public Overridable Property TotalOnlineDelCountPer() As System.Decimal
			Get
				return _totalOnlineDelCountPer
			End Get
			Set
				_totalOnlineDelCountPer = value
				_items = Nothing
			End Set
        End Property

        Public Overridable Property TotalDeliveryCountPer() As System.Decimal
			Get
				return _totalDeliveryCountPer
			End Get
			Set
				_totalDeliveryCountPer = value
				_items = Nothing
			End Set
        End Property

        Public Overridable Property Ready2GoCountPer() As System.Decimal
			Get
				return _ready2GoCountPer
			End Get
			Set
				_ready2GoCountPer = value
				_items = Nothing
			End Set
        End Property

        Public Overridable Property SalesTotal() As System.Decimal
			Get
				return _salesTotal
			End Get
			Set
				_salesTotal = value
				_items = Nothing
			End Set
        End Property

        ''' <summary>
        ''' The trading date is a plain string, and nothing in this class parses or checks its
        ''' format.
        ''' </summary>
        Public Overridable Property TradingDate() As System.String
			Get
				return _tradingDate
			End Get
			Set
				_tradingDate = value
				_items = Nothing
			End Set
        End Property

#End Region
        #Region " Constructors "
		
		''' <summary>
	    ''' Public constructor
	    ''' </summary>
	    Public Sub New()
			
		End Sub

		''' <summary>
		''' Creates a new ReportWeeklyActivityds6 object.
		''' </summary>
		Public Sub New(counterCount As System.Decimal, counterCountPer As System.Decimal, pizzaCount As System.Decimal, salesItemQuantity As System.Decimal, totalOnlinePickupCount As System.Decimal, totalPickupCount As System.Decimal, totalOnlineDelCount As System.Decimal, totalDeliveryCount As System.Decimal, ready2GoCount As System.Decimal, other As System.Decimal, otherPer As System.Decimal, totalOnlinePickupCountPer As System.Decimal, totalPickupCountPer As System.Decimal, totalOnlineDelCountPer As System.Decimal, totalDeliveryCountPer As System.Decimal, ready2GoCountPer As System.Decimal, salesTotal As System.Decimal, tradingDate As System.String)
			' Assigns the backing fields directly instead of going through the setters; _items is
			' still Nothing in a new object, so no cache needs clearing.
			_counterCount = counterCount
			_counterCountPer = counterCountPer
			_pizzaCount = pizzaCount
			_salesItemQuantity = salesItemQuantity
			_totalOnlinePickupCount = totalOnlinePickupCount
			_totalPickupCount = totalPickupCount
			_totalOnlineDelCount = totalOnlineDelCount
			_totalDeliveryCount = totalDeliveryCount
			_ready2GoCount = ready2GoCount
			_other = other
			_otherPer = otherPer
			_totalOnlinePickupCountPer = totalOnlinePickupCountPer
			_totalPickupCountPer = totalPickupCountPer
			_totalOnlineDelCountPer = totalOnlineDelCountPer
			_totalDeliveryCountPer = totalDeliveryCountPer
			_ready2GoCountPer = ready2GoCountPer
			_salesTotal = salesTotal
			_tradingDate = tradingDate
		End Sub
		
		''' <summary>
	    ''' ReportWeeklyActivityds6 object contructor that uses a DataRow as values
	    ''' </summary>
	    ''' <param name="row">DataRow with values for this object</param>
	    Public Sub New(row As DataRow)
	        ' Each column is looked up by a name that matches the property name, with zero
	        ' supplied as the default for every decimal column.
	        _counterCount = MxDataUtility.TryGetValueFromRow(row, "CounterCount", decimal.Zero)
			_counterCountPer = MxDataUtility.TryGetValueFromRow(row, "CounterCountPer", decimal.Zero)
			_pizzaCount = MxDataUtility.TryGetValueFromRow(row, "PizzaCount", decimal.Zero)
			_salesItemQuantity = MxDataUtility.TryGetValueFromRow(row, "SalesItemQuantity", decimal.Zero)
			_totalOnlinePickupCount = MxDataUtility.TryGetValueFromRow(row, "TotalOnlinePickupCount", decimal.Zero)
			_totalPickupCount = MxDataUtility.TryGetValueFromRow(row, "TotalPickupCount", decimal.Zero)
			_totalOnlineDelCount = MxDataUtility.TryGetValueFromRow(row, "TotalOnlineDelCount", decimal.Zero)
			_totalDeliveryCount = MxDataUtility.TryGetValueFromRow(row, "TotalDeliveryCount", decimal.Zero)
			_ready2GoCount = MxDataUtility.TryGetValueFromRow(row, "Ready2GoCount", decimal.Zero)
			_other = MxDataUtility.TryGetValueFromRow(row, "Other", decimal.Zero)
			_otherPer = MxDataUtility.TryGetValueFromRow(row, "OtherPer", decimal.Zero)
			_totalOnlinePickupCountPer = MxDataUtility.TryGetValueFromRow(row, "TotalOnlinePickupCountPer", decimal.Zero)
			_totalPickupCountPer = MxDataUtility.TryGetValueFromRow(row, "TotalPickupCountPer", decimal.Zero)
			_totalOnlineDelCountPer = MxDataUtility.TryGetValueFromRow(row, "TotalOnlineDelCountPer", decimal.Zero)
			_totalDeliveryCountPer = MxDataUtility.TryGetValueFromRow(row, "TotalDeliveryCountPer", decimal.Zero)
			_ready2GoCountPer = MxDataUtility.TryGetValueFromRow(row, "Ready2GoCountPer", decimal.Zero)
			_salesTotal = MxDataUtility.TryGetValueFromRow(row, "SalesTotal", decimal.Zero)
			' TradingDate gets Nothing as its default here, whereas the dictionary constructor and
			' Empty use String.Empty.
			_tradingDate = MxDataUtility.TryGetValueFromRow(row, "TradingDate", CType(Nothing, String))
		End Sub

        ''' <summary>
        ''' ReportWeeklyActivityds6 object contructor that uses a data reader as values
        ''' </summary>
        ''' <param name="reader">Data reader with values for this object</param>
        ''' <param name="closeAfterRead">true if the data reader is to be closed after being used; false if it is to remain open</param>
        Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
			' Reads only the record the reader is currently on and never calls Read itself, so the
			' caller must already have advanced the reader to a row.
			_counterCount = MxDataUtility.TryGetValueFromReader(reader, "CounterCount", decimal.Zero)
			_counterCountPer = MxDataUtility.TryGetValueFromReader(reader, "CounterCountPer", decimal.Zero)
			_pizzaCount = MxDataUtility.TryGetValueFromReader(reader, "PizzaCount", decimal.Zero)
			_salesItemQuantity = MxDataUtility.TryGetValueFromReader(reader, "SalesItemQuantity", decimal.Zero)
			_totalOnlinePickupCount = MxDataUtility.TryGetValueFromReader(reader, "TotalOnlinePickupCount", decimal.Zero)
			_totalPickupCount = MxDataUtility.TryGetValueFromReader(reader, "TotalPickupCount", decimal.Zero)
			_totalOnlineDelCount = MxDataUtility.TryGetValueFromReader(reader, "TotalOnlineDelCount", decimal.Zero)
			_totalDeliveryCount = MxDataUtility.TryGetValueFromReader(reader, "TotalDeliveryCount", decimal.Zero)
			_ready2GoCount = MxDataUtility.TryGetValueFromReader(reader, "Ready2GoCount", decimal.Zero)
			_other = MxDataUtility.TryGetValueFromReader(reader, "Other", decimal.Zero)
			_otherPer = MxDataUtility.TryGetValueFromReader(reader, "OtherPer", decimal.Zero)
			_totalOnlinePickupCountPer = MxDataUtility.TryGetValueFromReader(reader, "TotalOnlinePickupCountPer", decimal.Zero)
			_totalPickupCountPer = MxDataUtility.TryGetValueFromReader(reader, "TotalPickupCountPer", decimal.Zero)
			_totalOnlineDelCountPer = MxDataUtility.TryGetValueFromReader(reader, "TotalOnlineDelCountPer", decimal.Zero)
			_totalDeliveryCountPer = MxDataUtility.TryGetValueFromReader(reader, "TotalDeliveryCountPer", decimal.Zero)
			_ready2GoCountPer = MxDataUtility.TryGetValueFromReader(reader, "Ready2GoCountPer", decimal.Zero)
			_salesTotal = MxDataUtility.TryGetValueFromReader(reader, "SalesTotal", decimal.Zero)
			_tradingDate = MxDataUtility.TryGetValueFromReader(reader, "TradingDate", CType(Nothing, String))

            ' With the default of True, the reader is closed after a single record. The list
            ' constructor passes False so it can keep reading the following rows.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' ReportWeeklyActivityds6 object contructor that uses a dictionary as values
        ''' </summary>
        ''' <param name="dictionary">Dictionary with values used to create this object</param>
        Public Sub New(dictionary As IDictionary)
			' Keys are the property names; the decimal defaults are zero, as in the row and reader
			' constructors.
			_counterCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "CounterCount", decimal.Zero)
			_counterCountPer = MxDataUtility.TryGetValueFromDictionary(dictionary, "CounterCountPer", decimal.Zero)
			_pizzaCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "PizzaCount", decimal.Zero)
			_salesItemQuantity = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemQuantity", decimal.Zero)
			_totalOnlinePickupCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalOnlinePickupCount", decimal.Zero)
			_totalPickupCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalPickupCount", decimal.Zero)
			_totalOnlineDelCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalOnlineDelCount", decimal.Zero)
			_totalDeliveryCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalDeliveryCount", decimal.Zero)
			_ready2GoCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "Ready2GoCount", decimal.Zero)
			_other = MxDataUtility.TryGetValueFromDictionary(dictionary, "Other", decimal.Zero)
			_otherPer = MxDataUtility.TryGetValueFromDictionary(dictionary, "OtherPer", decimal.Zero)
			_totalOnlinePickupCountPer = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalOnlinePickupCountPer", decimal.Zero)
			_totalPickupCountPer = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalPickupCountPer", decimal.Zero)
			_totalOnlineDelCountPer = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalOnlineDelCountPer", decimal.Zero)
			_totalDeliveryCountPer = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalDeliveryCountPer", decimal.Zero)
			_ready2GoCountPer = MxDataUtility.TryGetValueFromDictionary(dictionary, "Ready2GoCountPer", decimal.Zero)
			_salesTotal = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesTotal", decimal.Zero)
			' The default for a missing TradingDate key is String.Empty, not Nothing as in the row
			' and reader constructors.
			_tradingDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "TradingDate", String.Empty)
		End Sub
		
#End Region
        #Region " Public Methods "
		
		''' <summary>
		''' Creates a <see cref="Dictionary{TKey, TValue}"/> where the key references the name of the property.
		''' </summary>
		<System.Xml.Serialization.XmlIgnore()> _
		public Overrides ReadOnly Property Items() as Dictionary(Of String, Object)
			Get
				' The dictionary is built lazily on first read and again after any setter has set
				' _items back to Nothing.
				If (_items Is Nothing) Then
					_items = New Dictionary(Of String, Object)
					' Keys use the same names and order as PropertyInformation. For example, after
					' PizzaCount is set to 5, the next read of Items rebuilds the dictionary with
					' "PizzaCount" mapped to 5.
					_items.Add("CounterCount", _counterCount)
					_items.Add("CounterCountPer", _counterCountPer)
					_items.Add("PizzaCount", _pizzaCount)
					_items.Add("SalesItemQuantity", _salesItemQuantity)
					_items.Add("TotalOnlinePickupCount", _totalOnlinePickupCount)
					_items.Add("TotalPickupCount", _totalPickupCount)
					_items.Add("TotalOnlineDelCount", _totalOnlineDelCount)
					_items.Add("TotalDeliveryCount", _totalDeliveryCount)
					_items.Add("Ready2GoCount", _ready2GoCount)
					_items.Add("Other", _other)
					_items.Add("OtherPer", _otherPer)
					_items.Add("TotalOnlinePickupCountPer", _totalOnlinePickupCountPer)
					_items.Add("TotalPickupCountPer", _totalPickupCountPer)
					_items.Add("TotalOnlineDelCountPer", _totalOnlineDelCountPer)
					_items.Add("TotalDeliveryCountPer", _totalDeliveryCountPer)
					_items.Add("Ready2GoCountPer", _ready2GoCountPer)
					_items.Add("SalesTotal", _salesTotal)
					_items.Add("TradingDate", _tradingDate)

				End If
				' The same dictionary instance is returned on every read until a setter clears it.
				' Entries a caller changes in it do not flow back into the fields.
				Return _items
			End Get
		End Property
		
		''' <summary>
	    ''' Empty instance of <see cref="ReportWeeklyActivityds6"/>.
	    ''' </summary>
	    Public Shared ReadOnly Property Empty() As ReportWeeklyActivityds6
			Get
			    ' Created on first access and then reused, so every caller of Empty receives the
			    ' same object.
			    If _empty Is Nothing Then
			    	' Instantiate an object that contains default values.
			    	Dim emptyInstance As new ReportWeeklyActivityds6()
			    	
			    	' Set default values for the object.
					With emptyInstance
										
						' These assignments go through the public setters, so each one also clears
						' _items on the new instance.
						.CounterCount = decimal.Zero
						
						.CounterCountPer = decimal.Zero
						
						.PizzaCount = decimal.Zero
						
						.SalesItemQuantity = decimal.Zero
						
						.TotalOnlinePickupCount = decimal.Zero
						
						.TotalPickupCount = decimal.Zero
						
						.TotalOnlineDelCount = decimal.Zero
						
						.TotalDeliveryCount = decimal.Zero
						
						.Ready2GoCount = decimal.Zero
						
						.Other = decimal.Zero
						
						.OtherPer = decimal.Zero
						
						.TotalOnlinePickupCountPer = decimal.Zero
						
						.TotalPickupCountPer = decimal.Zero
						
						.TotalOnlineDelCountPer = decimal.Zero
						
						.TotalDeliveryCountPer = decimal.Zero
						
						.Ready2GoCountPer = decimal.Zero
						
						.SalesTotal = decimal.Zero
						
						' Empty's trading date is String.Empty, while an object from New() has
						' Nothing here.
						.TradingDate = String.Empty
						
					End With
					' Because the stored instance is shared and its setters are public, a change
					' made through Empty is seen by every later reader of Empty.
					_empty = emptyInstance
	            End If
	            
	            Return _empty
			End Get
		End Property
		
		''' <summary>
	    ''' Returns a <see cref="PropertyInfoCollection"/> with information about the object's properties.
	    ''' </summary>
	    ''' <returns>The <see cref="PropertyInfoCollection"/> for this class
	    ''' </returns>
	    Public Shared Function PropertyInformation() as PropertyInfoCollection
        	' Builds a new collection on each call. The order in which properties are added here
        	' is the column order used by CreateReader on the list class.
        	Dim info As PropertyInfoCollection = New PropertyInfoCollection()
     		Dim type As Type = GetType(ReportWeeklyActivityds6)
			' Type.GetProperty returns Nothing when no public property has the given name, so each
			' string here must be kept in step with the property it names if that property is
			' renamed.
			info.Add(type.GetProperty("CounterCount"))
			info.Add(type.GetProperty("CounterCountPer"))
			info.Add(type.GetProperty("PizzaCount"))
			info.Add(type.GetProperty("SalesItemQuantity"))
			info.Add(type.GetProperty("TotalOnlinePickupCount"))
			info.Add(type.GetProperty("TotalPickupCount"))
			info.Add(type.GetProperty("TotalOnlineDelCount"))
			info.Add(type.GetProperty("TotalDeliveryCount"))
			info.Add(type.GetProperty("Ready2GoCount"))
			info.Add(type.GetProperty("Other"))
			info.Add(type.GetProperty("OtherPer"))
			info.Add(type.GetProperty("TotalOnlinePickupCountPer"))
			info.Add(type.GetProperty("TotalPickupCountPer"))
			info.Add(type.GetProperty("TotalOnlineDelCountPer"))
			info.Add(type.GetProperty("TotalDeliveryCountPer"))
			info.Add(type.GetProperty("Ready2GoCountPer"))
			info.Add(type.GetProperty("SalesTotal"))
			info.Add(type.GetProperty("TradingDate"))


	        Return info
		End Function

		''' <summary>
		''' Returns a <see cref="PropertyInfoCollection"/> with information about the object's properties in a specific order useful for readers
		''' </summary>
		''' <returns>The <see cref="PropertyInfoCollection"/> for this class
		''' </returns>
		Public Shared Function ReaderPropertyInformation() as PropertyInfoCollection
	        ' Currently gives the same collection and order as PropertyInformation; CreateReader
	        ' relies on this method, so a reader-specific column order would be set here.
	        Return PropertyInformation()
		End Function
		
#End Region		
	End Class

    ''' <summary>
    ''' Represents a strongly typed list of <see cref="ReportWeeklyActivityds6"/> objects.
    ''' </summary>
    <Serializable()>
	Public Class ReportWeeklyActivityds6List
        Inherits List(Of ReportWeeklyActivityds6)
		#Region " Constructors "
	    
	    ''' <summary>
	    ''' Public constructor
	    ''' </summary>
	    Public Sub New()
			' Starts an empty list with no capacity or items given.
			MyBase.New()
		End Sub
	    
	    ''' <summary>
	    ''' <see cref="ReportWeeklyActivityds6"/> collection contructor that uses a data reader as values
	    ''' </summary>
	    ''' <param name="reader">Data reader with values used to create this object</param>
	    ''' <param name="closeAfterRead">true if the data reader is to be closed after being used; false if it is to remain open</param>
	    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
	    	' The Try/Finally ensures the closing logic below runs even if reading a row or
	    	' building an item throws.
	    	Try
		    	Do While reader.Read()
		        	' False keeps the item constructor from closing the reader after the first
		        	' row, so the loop can keep calling Read.
		        	MyBase.Add(New ReportWeeklyActivityds6(reader, false))
		    	Loop
	    	Finally
				' The reader is closed only when closeAfterRead is True and it is still open; with
				' False, the caller remains responsible for closing it.
				If Not reader.IsClosed Then
					If closeAfterRead Then reader.Close()
				End If
	    	End Try
		End Sub

		''' <summary>
		''' <see cref="ReportWeeklyActivityds6"/> collection contructor that uses a data table as values
		''' </summary>
		''' <param name="table">Data table with values used to create this object</param>
		Public Sub New(table As DataTable)
			Dim row As DataRow
			' One item is added per row, in the table's row order; missing columns fall back to
			' the defaults used by the DataRow constructor.
			For Each row In table.Rows
				Me.Add(New ReportWeeklyActivityds6(row))
			Next
		End Sub
	    
	    #End Region
	    #Region " Public Methods "
		
		''' <summary>
		''' Returns a list of business objects that contains this collection's objects
		''' </summary>
		Public Function ToBusinessObjectList()as List(Of MxBusinessObject)
			' ToArray copies references into an array, so the new list holds the same objects as
			' this collection: editing an item through either list changes it in both.
			return New List(Of MxBusinessObject)(ToArray())
		End Function
	    
		''' <summary>
		''' Creates a new data reader using this collection as its source for data
		''' </summary>
	    Public Function CreateReader() As MxBusinessObjectDataReader(Of ReportWeeklyActivityds6)
	    	' The reader is given this list itself, not a copy, together with the column order
	    	' from ReaderPropertyInformation.
	    	return New MxBusinessObjectDataReader(Of ReportWeeklyActivityds6)(me, ReportWeeklyActivityds6.ReaderPropertyInformation())

	    End Function
	    #End Region
	    
	    
	End Class
End Namespace

' Holds one row of cashier reconciliation figures: six values that can be filled from constructor
' arguments, a DataRow, the current record of an IDataReader, or a dictionary keyed by column
' name. Setters change a field only when the new value differs, then clear the cached Items
' dictionary and raise OnPropertyChanged. Items rebuilds that name-to-value snapshot lazily on its
' next read. A shared Empty instance gives a blank default. PropertyInformation lists the same six
' properties by reflection, and DailyReconciliationRS_CashierList.CreateReader passes that list to
' MxBusinessObjectDataReader so a list of these objects can be read like a data reader.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Linq
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Extensions
Imports RENVATEC.Utilities


Namespace Reporting
	''' <summary>
	''' Entity for DailyReconciliationRS_Cashier
	''' </summary>
	<Serializable()> _
	Public Class DailyReconciliationRS_Cashier
		Inherits EntityBase
		
#Region " Constructors "
		
		''' <summary>
		''' Default Constructor
		''' </summary>
		Public Sub New()
		End Sub
		
		''' <summary>
		''' Overloaded Constructor
		''' </summary>
		Public Sub New(ByVal entity As String, ByVal entityID As Long, ByVal [date] As Date, ByVal operatorName As String, _
					   ByVal netSales As Double, ByVal cashOver As Double)
			
			' Fields are assigned directly, bypassing the setters, so no change notification is
			' raised and _items stays unbuilt until Items is first read.
			_entity = entity
			_entityID = entityID
			_date = [date]
			_operatorName = operatorName
			_netSales = netSales
			_cashOver = cashOver
			
		End Sub
		
		''' <summary>
		''' Initialize object from DataRow.
		''' </summary>
		''' <param name="row"></param>
		Public Sub New(ByVal row As DataRow) 
			
			' Each field is looked up by column name, and the third argument is the fallback
			' handed to the helper: Nothing for text, 0 for numbers, MxConstants.DATETIME_NULL for
			' the date.
			_entity = _
					DataHelper.TryGetValueFromRow(Of System.String)(row, "Entity", Nothing)
			_entityID = _
					DataHelper.TryGetValueFromRow(Of System.Int64)(row, "EntityID", 0)
			_date = _
					DataHelper.TryGetValueFromRow(Of System.DateTime)(row, "Date", MxConstants.DATETIME_NULL)
			_operatorName = _
					DataHelper.TryGetValueFromRow(Of System.String)(row, "OperatorName", Nothing)
			_netSales = _
					DataHelper.TryGetValueFromRow(Of System.Double)(row, "NetSales", 0)
			_cashOver = _
					DataHelper.TryGetValueFromRow(Of System.Double)(row, "CashOver", 0)
			
		End Sub
		
		''' <summary>
		''' See overloaded constructor's summary.
		''' </summary>
		''' <param name="reader"></param>
		Public Sub New(ByVal reader As IDataReader)
			' This passes closeAfterRead as True, so the reader is closed after this one record;
			' DailyReconciliationRS_CashierList uses the two-argument form with False so it can
			' keep calling Read.
			Me.New(reader, True)
		End Sub
		
		''' <summary>
		''' Initialize object from IDataReader.
		''' </summary>
		''' <param name="reader"></param>
		''' <param name="closeAfterRead">True to close the reader after the initialization process, 
		''' false to leave the reader open.</param>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			
			' Only the record the reader already sits on is read; Read is never called here, so
			' the caller must advance the reader first.
			_entity = _
					DataHelper.TryGetValueFromReader(Of System.String)(reader, "Entity", Nothing)
			_entityID = _
					DataHelper.TryGetValueFromReader(Of System.Int64)(reader, "EntityID", 0)
			_date = _
					DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "Date", MxConstants.DATETIME_NULL)
			_operatorName = _
					DataHelper.TryGetValueFromReader(Of System.String)(reader, "OperatorName", Nothing)
			_netSales = _
					DataHelper.TryGetValueFromReader(Of System.Double)(reader, "NetSales", 0)
			_cashOver = _
					DataHelper.TryGetValueFromReader(Of System.Double)(reader, "CashOver", 0)
			
			' Closing ends the whole result set, so any rows after this one can no longer be
			' reached through this reader.
			If (closeAfterRead) Then
				reader.Close()
			End If
			
		End Sub
		
		''' <summary>
		''' Initialize object from IDictionary.
		''' </summary>
		''' <param name="dictionary"></param>
		''' <remarks>Initializes the object from a dictionary keyed by column name (not property name).</remarks>
		Public Sub New(ByVal dictionary As IDictionary)
			
			' Text fallbacks here are String.Empty, unlike the Nothing passed by the row and
			' reader constructors.
			_entity = _
					DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "Entity", String.Empty)
			_entityID = _
					DataHelper.TryGetValueFromDictionary(Of System.Int64)(dictionary, "EntityID", 0)
			_date = _
					DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "Date", MxConstants.DATETIME_NULL)
			_operatorName = _
					DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "OperatorName", String.Empty)
			_netSales = _
					DataHelper.TryGetValueFromDictionary(Of System.Double)(dictionary, "NetSales", 0)
			_cashOver = _
					DataHelper.TryGetValueFromDictionary(Of System.Double)(dictionary, "CashOver", 0)
			
		End Sub
		
#End Region
		
		
		
#Region " Properties "
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
		''' <summary>
		''' Entity
		''' </summary>
		Public Overridable Property Entity() As String
			Get
				Return _entity
			End Get
			Set(ByVal value As String)
				' The first clause catches Nothing-to-text before the middle clause calls
				' _entity.Equals, which would fail on a Nothing field. The comparison is ordinal
				' and case-sensitive, so changing "Ann" to "ann" counts as a change.
				If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse _
				   ((value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing)) Then
					_entity = value
					' Items stores copies of the field values taken when it was built, so without
					' this reset the dictionary would keep reporting the old value.
					_items = Nothing
					OnPropertyChanged("Entity")
				End If
			End Set
		End Property
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long = 0
		''' <summary>
		''' EntityID
		''' </summary>
		Public Overridable Property EntityID() As Long
			Get
				Return _entityID
			End Get
			Set(ByVal value As Long)
				' CObj of a Long is never Nothing, so the whole test reduces to Not
				' _entityID.Equals(value). Setting 5 over 5 does nothing, while setting 6 over 5
				' updates the field, clears _items and notifies.
				If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				   ((CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
					_entityID = value
					_items = Nothing
					OnPropertyChanged("EntityID")
				End If
			End Set
		End Property
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _date As DateTime
		''' <summary>
		''' Date
		''' </summary>
		Public Overridable Property [Date]() As DateTime
			Get
				Return _date
			End Get
			Set(ByVal value As DateTime)
				If (CObj(_date) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				   ((CObj(value) IsNot Nothing AndAlso Not _date.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_date) IsNot Nothing)) Then
					_date = value
					_items = Nothing
					OnPropertyChanged("Date")
				End If
			End Set
		End Property
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _operatorName As String
		''' <summary>
		''' OperatorName
		''' </summary>
		Public Overridable Property OperatorName() As String
			Get
				Return _operatorName
			End Get
			Set(ByVal value As String)
				If (_operatorName Is Nothing AndAlso value IsNot Nothing) OrElse _
				   ((value IsNot Nothing AndAlso Not _operatorName.Equals(value)) OrElse (value Is Nothing AndAlso _operatorName IsNot Nothing)) Then
					_operatorName = value
					_items = Nothing
					OnPropertyChanged("OperatorName")
				End If
			End Set
		End Property
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSales As Double = 0
		''' <summary>
		''' NetSales
		''' </summary>
		Public Overridable Property NetSales() As Double
			Get
				Return _netSales
			End Get
			Set(ByVal value As Double)
				' Double.Equals counts NaN as equal to NaN, so NaN over NaN raises nothing.
				' Setting 0.1 + 0.2 over 0.3 does notify, because the sum is 0.30000000000000004.
				If (CObj(_netSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				   ((CObj(value) IsNot Nothing AndAlso Not _netSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_netSales) IsNot Nothing)) Then
					_netSales = value
					_items = Nothing
					OnPropertyChanged("NetSales")
				End If
			End Set
		End Property
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cashOver As Double = 0
		''' <summary>
		''' CashOver
		''' </summary>
		Public Overridable Property CashOver() As Double
			Get
				Return _cashOver
			End Get
			Set(ByVal value As Double)
				If (CObj(_cashOver) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				   ((CObj(value) IsNot Nothing AndAlso Not _cashOver.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cashOver) IsNot Nothing)) Then
					_cashOver = value
					_items = Nothing
					OnPropertyChanged("CashOver")
				End If
			End Set
		End Property
		
		
		Private _items As Dictionary(Of String, Object)
		''' <summary>
		''' Returns a dictionary of the entity's property values keyed by the property name.
		''' </summary>
		<XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				
				' The dictionary is built on first read and reused until a setter resets _items;
				' its keys are the column names also used by the constructors.
				If (_items Is Nothing) Then
					
					_items = New Dictionary(Of String, Object)
					_items.Add("Entity", _entity)
					_items.Add("EntityID", _entityID)
					_items.Add("Date", _date)
					_items.Add("OperatorName", _operatorName)
					_items.Add("NetSales", _netSales)
					_items.Add("CashOver", _cashOver)
					
				End If
				
				Return _items
				
			End Get
		End Property
		
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DailyReconciliationRS_Cashier
		''' <summary>
		''' Empty DailyReconciliationRS_Cashier.
		''' </summary>
		Public Shared ReadOnly Property [Empty]() As DailyReconciliationRS_Cashier
			Get
				
				' Created once on first access and then shared by every caller, so changing a
				' property on the returned instance changes it for all later users of Empty.
				If (_empty Is Nothing) Then
					
					Dim emptyInstance As New DailyReconciliationRS_Cashier()
					
					With emptyInstance
						.Entity = String.Empty
						.EntityID = 0
						.Date = MxConstants.DATETIME_NULL
						.OperatorName = String.Empty
						.NetSales = 0
						.CashOver = 0
					End With
					_empty = emptyInstance
					
				End If
				
				Return _empty
				
			End Get
		End Property
		
#End Region
		
		
		
#Region " Property Information "
		
		''' <summary>
		''' Defines the property information for DailyReconciliationRS_Cashier for both instance and the reader.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			
			' A new collection is built on each call. The strings must match the public property
			' names, because GetProperty returns Nothing for an unknown name; "Date" finds [Date]
			' since the brackets only escape the keyword.
			Dim result As New PropertyInfoCollection()
			Dim t As Type = GetType(DailyReconciliationRS_Cashier)
			
			result.Add(t.GetProperty("Entity"))
			result.Add(t.GetProperty("EntityID"))
			result.Add(t.GetProperty("Date"))
			result.Add(t.GetProperty("OperatorName"))
			result.Add(t.GetProperty("NetSales"))
			result.Add(t.GetProperty("CashOver"))
			
			Return result
			
		End Function
		
		''' <summary>
		''' Defines the property information for the reader.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			' The reader exposes the same six properties as the instance.
			Return PropertyInformation()
		End Function
		
#End Region
		
	End Class
End Namespace

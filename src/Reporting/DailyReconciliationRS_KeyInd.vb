' Holds one reconciliation line made of an ordering number, an id, a title, a Decimal amount and a
' Double tax figure. The line can be filled from arguments, a DataRow, the current IDataReader
' record, or a dictionary keyed by column name. Setters store a value only when it differs, then
' drop the cached Items dictionary and raise OnPropertyChanged. Empty is a lazily created shared
' blank instance. PropertyInformation feeds DailyReconciliationRS_KeyIndList.CreateReader with the
' five properties in the same order as Items.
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
	''' Entity for DailyReconciliationRS_KeyInd
	''' </summary>
	<Serializable()> _
	Public Class DailyReconciliationRS_KeyInd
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
		Public Sub New(ByVal orderBy As Integer, ByVal entityID As Long, ByVal title As String, ByVal amount As Decimal, _
					   ByVal salesGST As Double)
			
			' Direct field assignment raises no change notification and leaves _items unbuilt.
			_orderBy = orderBy
			_entityID = entityID
			_title = title
			_amount = amount
			_salesGST = salesGST
			
		End Sub
		
		''' <summary>
		''' Initialize object from DataRow.
		''' </summary>
		''' <param name="row"></param>
		Public Sub New(ByVal row As DataRow) 
			
			' orderBy falls back to Int32.MinValue rather than 0, the same value Empty uses; the
			' column name keeps its lowercase spelling "orderBy".
			_orderBy = _
					DataHelper.TryGetValueFromRow(Of System.Int32)(row, "orderBy", Int32.MinValue)
			_entityID = _
					DataHelper.TryGetValueFromRow(Of System.Int64)(row, "EntityID", 0)
			_title = _
					DataHelper.TryGetValueFromRow(Of System.String)(row, "Title", Nothing)
			_amount = _
					DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "Amount", 0)
			_salesGST = _
					DataHelper.TryGetValueFromRow(Of System.Double)(row, "SalesGST", 0)
			
		End Sub
		
		''' <summary>
		''' See overloaded constructor's summary.
		''' </summary>
		''' <param name="reader"></param>
		Public Sub New(ByVal reader As IDataReader)
			' Passing True closes the reader after this single record.
			Me.New(reader, True)
		End Sub
		
		''' <summary>
		''' Initialize object from IDataReader.
		''' </summary>
		''' <param name="reader"></param>
		''' <param name="closeAfterRead">True to close the reader after the initialization process, 
		''' false to leave the reader open.</param>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			
			' No Read call is made here, so the reader must already be positioned on a record.
			_orderBy = _
					DataHelper.TryGetValueFromReader(Of System.Int32)(reader, "orderBy", Int32.MinValue)
			_entityID = _
					DataHelper.TryGetValueFromReader(Of System.Int64)(reader, "EntityID", 0)
			_title = _
					DataHelper.TryGetValueFromReader(Of System.String)(reader, "Title", Nothing)
			_amount = _
					DataHelper.TryGetValueFromReader(Of System.Decimal)(reader, "Amount", 0)
			_salesGST = _
					DataHelper.TryGetValueFromReader(Of System.Double)(reader, "SalesGST", 0)
			
			' With True, the reader is closed here, after all five fields have been read.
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
			
			' Title falls back to String.Empty here, whereas the row and reader constructors pass
			' Nothing.
			_orderBy = _
					DataHelper.TryGetValueFromDictionary(Of System.Int32)(dictionary, "orderBy", Int32.MinValue)
			_entityID = _
					DataHelper.TryGetValueFromDictionary(Of System.Int64)(dictionary, "EntityID", 0)
			_title = _
					DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "Title", String.Empty)
			_amount = _
					DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "Amount", 0)
			_salesGST = _
					DataHelper.TryGetValueFromDictionary(Of System.Double)(dictionary, "SalesGST", 0)
			
		End Sub
		
#End Region
		
		
		
#Region " Properties "
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderBy As Integer
		''' <summary>
		''' orderBy
		''' </summary>
		Public Overridable Property orderBy() As Integer
			Get
				Return _orderBy
			End Get
			Set(ByVal value As Integer)
				' An Integer boxed by CObj is never Nothing, so only the Equals test decides:
				' Int32.MinValue over Int32.MinValue changes nothing.
				If (CObj(_orderBy) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				   ((CObj(value) IsNot Nothing AndAlso Not _orderBy.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_orderBy) IsNot Nothing)) Then
					_orderBy = value
					_items = Nothing
					OnPropertyChanged("orderBy")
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
				If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				   ((CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
					_entityID = value
					_items = Nothing
					OnPropertyChanged("EntityID")
				End If
			End Set
		End Property
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _title As String
		''' <summary>
		''' Title
		''' </summary>
		Public Overridable Property Title() As String
			Get
				Return _title
			End Get
			Set(ByVal value As String)
				' Nothing-to-text is caught first, so Equals is never called on a Nothing _title;
				' the comparison is case-sensitive.
				If (_title Is Nothing AndAlso value IsNot Nothing) OrElse _
				   ((value IsNot Nothing AndAlso Not _title.Equals(value)) OrElse (value Is Nothing AndAlso _title IsNot Nothing)) Then
					_title = value
					_items = Nothing
					OnPropertyChanged("Title")
				End If
			End Set
		End Property
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _amount As Decimal = 0
		''' <summary>
		''' Amount
		''' </summary>
		Public Overridable Property Amount() As Decimal
			Get
				Return _amount
			End Get
			Set(ByVal value As Decimal)
				' Decimal.Equals compares numeric value and ignores scale, so assigning 1.50 over
				' 1.5 is treated as no change and Amount keeps returning 1.5.
				If (CObj(_amount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				   ((CObj(value) IsNot Nothing AndAlso Not _amount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_amount) IsNot Nothing)) Then
					_amount = value
					_items = Nothing
					OnPropertyChanged("Amount")
				End If
			End Set
		End Property
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesGST As Double = 0
		''' <summary>
		''' SalesGST
		''' </summary>
		Public Overridable Property SalesGST() As Double
			Get
				Return _salesGST
			End Get
			Set(ByVal value As Double)
				' As with any Double, NaN equals NaN here, so repeating NaN raises no
				' notification.
				If (CObj(_salesGST) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				   ((CObj(value) IsNot Nothing AndAlso Not _salesGST.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesGST) IsNot Nothing)) Then
					_salesGST = value
					_items = Nothing
					OnPropertyChanged("SalesGST")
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
				
				' The cache is rebuilt on the first read after any setter change, because the
				' dictionary holds copies of the values from when it was built.
				If (_items Is Nothing) Then
					
					_items = New Dictionary(Of String, Object)
					_items.Add("orderBy", _orderBy)
					_items.Add("EntityID", _entityID)
					_items.Add("Title", _title)
					_items.Add("Amount", _amount)
					_items.Add("SalesGST", _salesGST)
					
				End If
				
				Return _items
				
			End Get
		End Property
		
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DailyReconciliationRS_KeyInd
		''' <summary>
		''' Empty DailyReconciliationRS_KeyInd.
		''' </summary>
		Public Shared ReadOnly Property [Empty]() As DailyReconciliationRS_KeyInd
			Get
				
				' The instance is built once and shared, so every caller sees any change made to
				' it.
				If (_empty Is Nothing) Then
					
					Dim emptyInstance As New DailyReconciliationRS_KeyInd()
					
					With emptyInstance
						.orderBy = Int32.MinValue
						.EntityID = 0
						.Title = String.Empty
						.Amount = 0
						.SalesGST = 0
					End With
					_empty = emptyInstance
					
				End If
				
				Return _empty
				
			End Get
		End Property
		
#End Region
		
		
		
#Region " Property Information "
		
		''' <summary>
		''' Defines the property information for DailyReconciliationRS_KeyInd for both instance and the reader.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			
			' Reflection runs on each call. A misspelt or renamed property would add Nothing,
			' since GetProperty returns Nothing for an unknown name.
			Dim result As New PropertyInfoCollection()
			Dim t As Type = GetType(DailyReconciliationRS_KeyInd)
			
			result.Add(t.GetProperty("orderBy"))
			result.Add(t.GetProperty("EntityID"))
			result.Add(t.GetProperty("Title"))
			result.Add(t.GetProperty("Amount"))
			result.Add(t.GetProperty("SalesGST"))
			
			Return result
			
		End Function
		
		''' <summary>
		''' Defines the property information for the reader.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			' The reader uses exactly the instance property list.
			Return PropertyInformation()
		End Function
		
#End Region
		
	End Class
End Namespace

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
	''' Entity for DailyReconciliationRS_Trans
	''' </summary>
	<Serializable()> _
	Public Class DailyReconciliationRS_Trans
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
		Public Sub New(ByVal sales As Decimal, ByVal transactionCount As Integer)
			
			' Fields are assigned directly, so no change notice is raised.
			_sales = sales
			_transactionCount = transactionCount
			
		End Sub
		
		''' <summary>
		''' Initialize object from DataRow.
		''' </summary>
		''' <param name="row"></param>
		Public Sub New(ByVal row As DataRow) 
			
			' A missing column falls back to 0 for both fields.
			_sales = _
					DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "Sales", 0)
			_transactionCount = _
					DataHelper.TryGetValueFromRow(Of System.Int32)(row, "TransactionCount", 0)
			
		End Sub
		
		''' <summary>
		''' See overloaded constructor's summary.
		''' </summary>
		''' <param name="reader"></param>
		Public Sub New(ByVal reader As IDataReader)
			' Closes the reader after this single row.
			Me.New(reader, True)
		End Sub
		
		''' <summary>
		''' Initialize object from IDataReader.
		''' </summary>
		''' <param name="reader"></param>
		''' <param name="closeAfterRead">True to close the reader after the initialization process, 
		''' false to leave the reader open.</param>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			
			' Reads the row the reader is already on. The caller must have called Read first.
			_sales = _
					DataHelper.TryGetValueFromReader(Of System.Decimal)(reader, "Sales", 0)
			_transactionCount = _
					DataHelper.TryGetValueFromReader(Of System.Int32)(reader, "TransactionCount", 0)
			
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
			
			_sales = _
					DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "Sales", 0)
			_transactionCount = _
					DataHelper.TryGetValueFromDictionary(Of System.Int32)(dictionary, "TransactionCount", 0)
			
		End Sub
		
#End Region
		
		
		
#Region " Properties "
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales As Decimal = 0
		''' <summary>
		''' Sales
		''' </summary>
		Public Overridable Property Sales() As Decimal
			Get
				Return _sales
			End Get
			Set(ByVal value As Decimal)
				' Decimal.Equals compares value, not scale. Setting 1.00 over 1.0 raises no notice
				' and keeps the stored 1.0.
				If (CObj(_sales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				   ((CObj(value) IsNot Nothing AndAlso Not _sales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales) IsNot Nothing)) Then
					_sales = value
					_items = Nothing
					OnPropertyChanged("Sales")
				End If
			End Set
		End Property
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionCount As Integer = 0
		''' <summary>
		''' TransactionCount
		''' </summary>
		Public Overridable Property TransactionCount() As Integer
			Get
				Return _transactionCount
			End Get
			Set(ByVal value As Integer)
				' A boxed Integer is never Nothing, so only Equals decides whether a notice is
				' raised.
				If (CObj(_transactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				   ((CObj(value) IsNot Nothing AndAlso Not _transactionCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionCount) IsNot Nothing)) Then
					_transactionCount = value
					_items = Nothing
					OnPropertyChanged("TransactionCount")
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
				
				' Cached until a setter clears it.
				If (_items Is Nothing) Then
					
					_items = New Dictionary(Of String, Object)
					_items.Add("Sales", _sales)
					_items.Add("TransactionCount", _transactionCount)
					
				End If
				
				Return _items
				
			End Get
		End Property
		
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DailyReconciliationRS_Trans
		''' <summary>
		''' Empty DailyReconciliationRS_Trans.
		''' </summary>
		Public Shared ReadOnly Property [Empty]() As DailyReconciliationRS_Trans
			Get
				
				If (_empty Is Nothing) Then
					
					Dim emptyInstance As New DailyReconciliationRS_Trans()
					
					' Both fields already hold 0, so these setters raise no notice.
					With emptyInstance
						.Sales = 0
						.TransactionCount = 0
					End With
					_empty = emptyInstance
					
				End If
				
				Return _empty
				
			End Get
		End Property
		
#End Region
		
		
		
#Region " Property Information "
		
		''' <summary>
		''' Defines the property information for DailyReconciliationRS_Trans for both instance and the reader.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			
			Dim result As New PropertyInfoCollection()
			Dim t As Type = GetType(DailyReconciliationRS_Trans)
			
			' Names must match the property names exactly. This order sets the reader's column
			' order.
			result.Add(t.GetProperty("Sales"))
			result.Add(t.GetProperty("TransactionCount"))
			
			Return result
			
		End Function
		
		''' <summary>
		''' Defines the property information for the reader.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function
		
#End Region
		
	End Class
End Namespace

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
	''' Entity for DailyReconciliationRS_SalesVs
	''' </summary>
	<Serializable()> _
	Public Class DailyReconciliationRS_SalesVs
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
		Public Sub New(ByVal salesTotal As Decimal, ByVal salesTotal_LY As Decimal, ByVal tGP As Decimal)
			
			' Fields are assigned directly, so no change notice is raised.
			_salesTotal = salesTotal
			_salesTotal_LY = salesTotal_LY
			_tGP = tGP
			
		End Sub
		
		''' <summary>
		''' Initialize object from DataRow.
		''' </summary>
		''' <param name="row"></param>
		Public Sub New(ByVal row As DataRow) 
			
			' All three columns fall back to 0 when missing. The names SalesTotal_LY and TGP must
			' match the source columns exactly.
			_salesTotal = _
					DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SalesTotal", 0)
			_salesTotal_LY = _
					DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SalesTotal_LY", 0)
			_tGP = _
					DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "TGP", 0)
			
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
			_salesTotal = _
					DataHelper.TryGetValueFromReader(Of System.Decimal)(reader, "SalesTotal", 0)
			_salesTotal_LY = _
					DataHelper.TryGetValueFromReader(Of System.Decimal)(reader, "SalesTotal_LY", 0)
			_tGP = _
					DataHelper.TryGetValueFromReader(Of System.Decimal)(reader, "TGP", 0)
			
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
			
			_salesTotal = _
					DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SalesTotal", 0)
			_salesTotal_LY = _
					DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SalesTotal_LY", 0)
			_tGP = _
					DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "TGP", 0)
			
		End Sub
		
#End Region
		
		
		
#Region " Properties "
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesTotal As Decimal = 0
		''' <summary>
		''' SalesTotal
		''' </summary>
		Public Overridable Property SalesTotal() As Decimal
			Get
				Return _salesTotal
			End Get
			Set(ByVal value As Decimal)
				' Decimal.Equals ignores scale. Setting 250.00 over 250.0 raises no notice and
				' keeps the stored 250.0.
				If (CObj(_salesTotal) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				   ((CObj(value) IsNot Nothing AndAlso Not _salesTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesTotal) IsNot Nothing)) Then
					_salesTotal = value
					_items = Nothing
					OnPropertyChanged("SalesTotal")
				End If
			End Set
		End Property
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesTotal_LY As Decimal = 0
		''' <summary>
		''' SalesTotal_LY
		''' </summary>
		Public Overridable Property SalesTotal_LY() As Decimal
			Get
				Return _salesTotal_LY
			End Get
			Set(ByVal value As Decimal)
				If (CObj(_salesTotal_LY) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				   ((CObj(value) IsNot Nothing AndAlso Not _salesTotal_LY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesTotal_LY) IsNot Nothing)) Then
					_salesTotal_LY = value
					_items = Nothing
					OnPropertyChanged("SalesTotal_LY")
				End If
			End Set
		End Property
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tGP As Decimal = 0
		''' <summary>
		''' TGP
		''' </summary>
		Public Overridable Property TGP() As Decimal
			Get
				Return _tGP
			End Get
			Set(ByVal value As Decimal)
				' A boxed Decimal is never Nothing, so only Equals decides.
				If (CObj(_tGP) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
				   ((CObj(value) IsNot Nothing AndAlso Not _tGP.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_tGP) IsNot Nothing)) Then
					_tGP = value
					_items = Nothing
					OnPropertyChanged("TGP")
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
				
				' Cached until a setter clears it. Edits to the returned dictionary persist until
				' then.
				If (_items Is Nothing) Then
					
					_items = New Dictionary(Of String, Object)
					_items.Add("SalesTotal", _salesTotal)
					_items.Add("SalesTotal_LY", _salesTotal_LY)
					_items.Add("TGP", _tGP)
					
				End If
				
				Return _items
				
			End Get
		End Property
		
		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DailyReconciliationRS_SalesVs
		''' <summary>
		''' Empty DailyReconciliationRS_SalesVs.
		''' </summary>
		Public Shared ReadOnly Property [Empty]() As DailyReconciliationRS_SalesVs
			Get
				
				If (_empty Is Nothing) Then
					
					Dim emptyInstance As New DailyReconciliationRS_SalesVs()
					
					With emptyInstance
						' All three fields already hold 0, so these setters raise no notice.
						.SalesTotal = 0
						.SalesTotal_LY = 0
						.TGP = 0
					End With
					_empty = emptyInstance
					
				End If
				
				Return _empty
				
			End Get
		End Property
		
#End Region
		
		
		
#Region " Property Information "
		
		''' <summary>
		''' Defines the property information for DailyReconciliationRS_SalesVs for both instance and the reader.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			
			Dim result As New PropertyInfoCollection()
			Dim t As Type = GetType(DailyReconciliationRS_SalesVs)
			
			' Names must match the property names exactly. This order sets the reader's column
			' order.
			result.Add(t.GetProperty("SalesTotal"))
			result.Add(t.GetProperty("SalesTotal_LY"))
			result.Add(t.GetProperty("TGP"))
			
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

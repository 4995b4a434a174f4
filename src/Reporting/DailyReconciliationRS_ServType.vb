' Holds one service-type line of a daily reconciliation report: an Integer InOutDel, a title, a
' Decimal sales value and an Integer transaction count, kept on an EntityBase. It uses the same
' pattern as the banking record: loaders for a row, reader or dictionary, and setters that store
' only real changes, clear the Items cache and raise OnPropertyChanged.
' DailyReconciliationRS_ServTypeList creates one instance per reader record with closeAfterRead
' set to False. It exposes the list through MxBusinessObjectDataReader using
' ReaderPropertyInformation.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization

Namespace Reporting
<System.Serializable()> _
Public Class DailyReconciliationRS_ServType
	Inherits EntityBase

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _inOutDel As Integer = 0
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _title As String
	''' <summary>
	''' Decimal.Equals compares numeric value, so setting 1.00 over 1.0 counts as no change, and the
	''' stored scale stays as it was.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesValue As Decimal = 0
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _transactionCount As Integer = 0

	#Region " Properties "

	Public Overridable Property InOutDel() As Integer
		Get
			Return _inOutDel
		End Get
		Set(ByVal value As Integer)
			' CObj on an Integer never gives Nothing, so the change test reduces to Not Equals.
			' Setting 5 over 5 raises no event.
			If (CObj(_inOutDel) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _inOutDel.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_inOutDel) IsNot Nothing)) Then
				_inOutDel = value
				_items = Nothing
				OnPropertyChanged("InOutDel")
			End If
		End Set
	End Property

	Public Overridable Property Title() As String
		Get
			Return _title
		End Get
		Set(ByVal value As String)
			' The null checks keep Equals from being called on a Nothing title. The comparison is
			' ordinal and case-sensitive.
			If (_title Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _title.Equals(value)) OrElse (value Is Nothing AndAlso _title IsNot Nothing)) Then
				_title = value
				_items = Nothing
				OnPropertyChanged("Title")
			End If
		End Set
	End Property

	Public Overridable Property SalesValue() As Decimal
		Get
			Return _salesValue
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_salesValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesValue) IsNot Nothing)) Then
				_salesValue = value
				_items = Nothing
				OnPropertyChanged("SalesValue")
			End If
		End Set
	End Property

	Public Overridable Property TransactionCount() As Integer
		Get
			Return _transactionCount
		End Get
		Set(ByVal value As Integer)
			If (CObj(_transactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactionCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionCount) IsNot Nothing)) Then
				_transactionCount = value
				_items = Nothing
				OnPropertyChanged("TransactionCount")
			End If
		End Set
	End Property

	#End Region ' Properties

	#Region " Constructors "

	Public Sub New()
	End Sub


	Public Sub New(ByVal inOutDel As Integer,  _
		ByVal title As String,  _
		ByVal salesValue As Decimal,  _
		ByVal transactionCount As Integer _
	)
		_inOutDel = inOutDel
		_title = title
		_salesValue = salesValue
		_transactionCount = transactionCount
	End Sub

	Public Sub New(ByVal row As DataRow)
		' A Nothing fallback becomes 0 for the Integer and Decimal fields and a null reference for
		' Title.
		_inOutDel = DataHelper.TryGetValueFromRow(Of Integer)(row, "InOutDel", Nothing)
		_title = DataHelper.TryGetValueFromRow(Of String)(row, "Title", Nothing)
		_salesValue = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesValue", Nothing)
		_transactionCount = DataHelper.TryGetValueFromRow(Of Integer)(row, "TransactionCount", Nothing)
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		' Closes the reader after the single record is read.
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Reads the record the reader is already on. The list constructor calls Read before each call
	''' and passes False, so the reader stays open for the next record.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		_inOutDel = DataHelper.TryGetValueFromReader(Of Integer)(reader, "InOutDel", Nothing)
		_title = DataHelper.TryGetValueFromReader(Of String)(reader, "Title", Nothing)
		_salesValue = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesValue", Nothing)
		_transactionCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TransactionCount", Nothing)

		If closeAfterRead Then
			' Close the reader
			reader.Close()
		End If
	End Sub

	Public Sub New(ByVal dictionary As IDictionary)
		_inOutDel = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "InOutDel", Nothing)
		' Title falls back to String.Empty here, while the row and reader loaders leave it as
		' Nothing.
		_title = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
		_salesValue = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesValue", Nothing)
		_transactionCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionCount", Nothing)
	End Sub

	#End Region ' Constructors

	Private _items As Dictionary(Of String, Object)

	''' <summary>
	''' Gets the items dictionary that contains the key and values of the core properties for this business object.
	''' </summary>
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Rebuilt only after a setter has cleared it. The key names must match the property
			' names that PropertyInformation looks up.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("InOutDel", _inOutDel)
				_items.Add("Title", _title)
				_items.Add("SalesValue", _salesValue)
				_items.Add("TransactionCount", _transactionCount)
			End If
			Return _items
		End Get
	End Property
#Region " Shared Methods "

	''' <summary>
	''' Readonly empty instance equivalent to Nothing or Null.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As DailyReconciliationRS_ServType
	Public Shared ReadOnly Property Empty() As DailyReconciliationRS_ServType
		Get
			' InOutDel, SalesValue and TransactionCount are set to Nothing, which is 0 and equal
			' to their initializers, so those setters do nothing. Only Title changes, from Nothing
			' to String.Empty. The instance is built once and shared by every caller.
			If _empty Is Nothing Then
				Dim emptyInstance As New DailyReconciliationRS_ServType
				With emptyInstance
					.InOutDel = Nothing
					.Title = String.Empty
					.SalesValue = Nothing
					.TransactionCount = Nothing
				End With
				_empty = emptyInstance

			End If
			Return _empty
		End Get
	End Property

	''' <summary>
	''' A new collection is built on each call, in the same order as the Items keys.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim properties As New PropertyInfoCollection()
		With GetType(DailyReconciliationRS_ServType)
			properties.Add(.GetProperty("InOutDel"))
			properties.Add(.GetProperty("Title"))
			properties.Add(.GetProperty("SalesValue"))
			properties.Add(.GetProperty("TransactionCount"))
		End With
		Return properties
	End Function

	''' <summary>
	''' The list's CreateReader passes this metadata to MxBusinessObjectDataReader.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function

#End Region ' Shared Methods


End Class
End Namespace

' Pairs a vendor item's id, code and description with those of a generic vendor item, as a
' serializable entity built from fields, from the current row of a data reader, or from a
' dictionary keyed by property name. Each setter stores a differing value, drops the cached Items
' dictionary and raises a change notification. Items rebuilds the six values on its next read.
' Missing strings get different defaults depending on the source: Nothing from a reader,
' String.Empty from a dictionary, and String.Empty is also what Empty holds.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Extensions
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Reflection
Imports System.Xml.Serialization
Imports System.Collections.Generic

namespace Inventory.InventoryItems
<Serializable()> _
public Class VendorGenericItem
	Inherits EntityBase
#Region " Class Member Declarations "
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _vendorItemId As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _vendorCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _vendorDescription As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _genericVendorItemId As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _genericVendorCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _genericVendorDescription As String
#End Region
#Region "Constructors"
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New( _
    ByVal vendorItemId As Long, _
    ByVal vendorCode As String, _
    ByVal vendorDescription As String, _
    ByVal genericVendorItemId As Long, _
    ByVal genericVendorCode As String, _
    ByVal genericVendorDescription As String _
	)
		MyBase.New()
		_vendorItemId = vendorItemId
		_vendorCode = vendorCode
		_vendorDescription = vendorDescription
		_genericVendorItemId = genericVendorItemId
		_genericVendorCode = genericVendorCode
		_genericVendorDescription = genericVendorDescription
	End Sub
	''' <summary>
	''' Reads the current row and then closes the reader, so it fits a reader positioned on its only
	''' wanted row.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub
	''' <summary>
	''' Reads only the reader's current row and never calls Read, so the caller must already have
	''' advanced onto a row. A missing column gives Long.MinValue for the ids and Nothing for the
	''' strings. Pass False when more rows will follow, as the list constructor does, because True
	''' closes the reader after this one row.
	''' </summary>
	Public Sub New( _
	ByVal reader As IDataReader, _
	ByVal closeAfterRead As Boolean _
    )
		_vendorItemId = TryGetValueFromReader(reader, "VendorItemId", Long.MinValue)
		_vendorCode = TryGetValueFromReader(reader, "VendorCode", CType(Nothing, String))
		_vendorDescription = TryGetValueFromReader(reader, "VendorDescription", CType(Nothing, String))
		_genericVendorItemId = TryGetValueFromReader(reader, "GenericVendorItemId", Long.MinValue)
		_genericVendorCode = TryGetValueFromReader(reader, "GenericVendorCode", CType(Nothing, String))
		_genericVendorDescription = TryGetValueFromReader(reader, "GenericVendorDescription", CType(Nothing, String))
		If closeAfterRead Then reader.Close()
	End Sub
	''' <summary>
	''' A missing key gives Long.MinValue for the ids and String.Empty for the strings, so an item
	''' built from an empty dictionary matches Empty, whereas one built from a reader has Nothing
	''' strings.
	''' </summary>
	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
		_vendorItemId = dictionary.TryGetValueFromDictionary("VendorItemId", Long.MinValue)
		_vendorCode = dictionary.TryGetValueFromDictionary("VendorCode", String.Empty)
		_vendorDescription = dictionary.TryGetValueFromDictionary("VendorDescription", String.Empty)
		_genericVendorItemId = dictionary.TryGetValueFromDictionary("GenericVendorItemId", Long.MinValue)
		_genericVendorCode = dictionary.TryGetValueFromDictionary("GenericVendorCode", String.Empty)
		_genericVendorDescription = dictionary.TryGetValueFromDictionary("GenericVendorDescription", String.Empty)
	End Sub
#End Region
#Region " Public Properties "
	Public Overridable Property VendorItemId() As Long
		Get
			Return _vendorItemId
		End Get
		Set(ByVal value As Long)
			' The Long fields box to values that are never Nothing, so only Equals decides;
			' setting 7 over 7 raises nothing.
			If CObj(_vendorItemId) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
				(Not CObj(value) Is Nothing AndAlso Not _vendorItemId.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso Not CObj(_vendorItemId) Is Nothing) Then
				_vendorItemId = value
				_items = Nothing
				Me.OnPropertyChanged("VendorItemId")
			End If

		End Set
	End Property
	Public Overridable Property VendorCode() As String
		Get
			Return _vendorCode
		End Get
		Set(ByVal value As String)
			' String.Equals compares ordinally and case-sensitively, so changing "abc" to "ABC"
			' counts as a change and raises the event, while Nothing over Nothing does not.
			If _vendorCode Is Nothing AndAlso Not value Is Nothing OrElse _
				(Not value Is Nothing AndAlso Not _vendorCode.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _vendorCode Is Nothing) Then
				_vendorCode = value
				_items = Nothing
				Me.OnPropertyChanged("VendorCode")
			End If

		End Set
	End Property
	Public Overridable Property VendorDescription() As String
		Get
			Return _vendorDescription
		End Get
		Set(ByVal value As String)
			If _vendorDescription Is Nothing AndAlso Not value Is Nothing OrElse _
				(Not value Is Nothing AndAlso Not _vendorDescription.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _vendorDescription Is Nothing) Then
				_vendorDescription = value
				_items = Nothing
				Me.OnPropertyChanged("VendorDescription")
			End If

		End Set
	End Property
	Public Overridable Property GenericVendorItemId() As Long
		Get
			Return _genericVendorItemId
		End Get
		Set(ByVal value As Long)
			If CObj(_genericVendorItemId) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
				(Not CObj(value) Is Nothing AndAlso Not _genericVendorItemId.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso Not CObj(_genericVendorItemId) Is Nothing) Then
				_genericVendorItemId = value
				_items = Nothing
				Me.OnPropertyChanged("GenericVendorItemId")
			End If

		End Set
	End Property
	Public Overridable Property GenericVendorCode() As String
		Get
			Return _genericVendorCode
		End Get
		Set(ByVal value As String)
			If _genericVendorCode Is Nothing AndAlso Not value Is Nothing OrElse _
				(Not value Is Nothing AndAlso Not _genericVendorCode.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _genericVendorCode Is Nothing) Then
				_genericVendorCode = value
				_items = Nothing
				Me.OnPropertyChanged("GenericVendorCode")
			End If

		End Set
	End Property
	Public Overridable Property GenericVendorDescription() As String
		Get
			Return _genericVendorDescription
		End Get
		Set(ByVal value As String)
			If _genericVendorDescription Is Nothing AndAlso Not value Is Nothing OrElse _
				(Not value Is Nothing AndAlso Not _genericVendorDescription.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _genericVendorDescription Is Nothing) Then
				_genericVendorDescription = value
				_items = Nothing
				Me.OnPropertyChanged("GenericVendorDescription")
			End If

		End Set
	End Property
	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Captures the field values at build time, boxed copies for the ids and the current
			' references for the strings, so a changed field shows here only after its setter
			' clears this cache.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("VendorItemId", _vendorItemId)
				_items.Add("VendorCode", _vendorCode)
				_items.Add("VendorDescription", _vendorDescription)
				_items.Add("GenericVendorItemId", _genericVendorItemId)
				_items.Add("GenericVendorCode", _genericVendorCode)
				_items.Add("GenericVendorDescription", _genericVendorDescription)
			End If
			Return _items
		End Get
	End Property
#End Region
#Region " Class Factory "
	Public Shared ReadOnly Property Empty() As VendorGenericItem
		Get
			' Built once, on first read, through the setters. A new instance has 0 ids and Nothing
			' strings, so each of the six assignments differs and raises its own change event on
			' that instance.
			If _empty Is Nothing Then
				Dim emptyInstance As New VendorGenericItem
				With emptyInstance
					.VendorItemId = Long.MinValue
					.VendorCode = String.Empty
					.VendorDescription = String.Empty
					.GenericVendorItemId = Long.MinValue
					.GenericVendorCode = String.Empty
					.GenericVendorDescription = String.Empty
				End With
				_empty = emptyInstance
			End If

			Return _empty
		End Get
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As VendorGenericItem
	''' <summary>
	''' Reflected in the same order as the fields and Items; this order fixes the columns of readers
	''' built from the list.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim Results As New PropertyInfoCollection()
		With GetType(VendorGenericItem)
			Results.Add(.GetProperty("VendorItemId"))
			Results.Add(.GetProperty("VendorCode"))
			Results.Add(.GetProperty("VendorDescription"))
			Results.Add(.GetProperty("GenericVendorItemId"))
			Results.Add(.GetProperty("GenericVendorCode"))
			Results.Add(.GetProperty("GenericVendorDescription"))
		End With

		Return Results
	End Function
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function
#End Region
End Class
End namespace

' Holds one customer row for a loyalty scheme listing: ID, name, city, email, phone, a quantity
' balance, a scheme level name and a row number. It can be built from arguments, a DataRow, a
' dictionary or another instance. Each setter clears the cached Items dictionary so it is rebuilt
' from the fields on the next read. The shared Empty instance carries the same defaults the
' dictionary constructor passes: Int64.MinValue and Double.MinValue for numbers and String.Empty
' for text. PropertyInformation lists the eight properties in the order Items uses, and
' LoyaltySchemeCustomerForDisplayList builds these objects from DataTable rows.
Imports System.Data.SqlClient
Imports System.Reflection
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class LoyaltySchemeCustomerForDisplay
    Inherits MxBusinessObject

#Region "Properties"

    Public Overridable Property CustomerInformationID As Int64
        Get
            Return _customerInformationID
        End Get
        Set(value As Int64)
            _customerInformationID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerInformationID As Int64

    Public Overridable Property CustomerName As String
        Get
            Return _customerName
        End Get
        Set(value As String)
            _customerName = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerName As String

    Public Overridable Property CustomerCity As String
        Get
            Return _customerCity
        End Get
        Set(value As String)
            _customerCity = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerCity As String

    Public Overridable Property CustomerEmail As String
        Get
            Return _customerEmail
        End Get
        Set(value As String)
            _customerEmail = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerEmail As String

    Public Overridable Property CustomerPhone As String
        Get
            Return _customerPhone
        End Get
        Set(value As String)
            _customerPhone = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerPhone As String

    Public Overridable Property QuantityBalance As Double
        Get
            Return _quantityBalance
        End Get
        Set(value As Double)
            _quantityBalance = value
            ' Same reset as every setter. A new property needs it, plus entries in Items and
            ' PropertyInformation, or those will disagree with the fields.
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _quantityBalance As Double

    Public Overridable Property SchemeLevelName As String
        Get
            Return _schemeLevelName
        End Get
        Set(value As String)
            _schemeLevelName = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _schemeLevelName As String

    Public Overridable Property RowNum As Int64
        Get
            Return _rowNum
        End Get
        Set(value As Int64)
            _rowNum = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _rowNum As Int64

#End Region

#Region "Constructors"
    Public Sub New()

    End Sub

    Public Sub New( _
        customerInformationID As Int64, _
        customerName As String, _
        customerCity As String, _
        customerEmail As String, _
        customerPhone As String, _
        quantityBalance As Double, _
        schemeLevelName As String, _
        rowNum As Int64 _
    )
        _customerInformationID = customerInformationID
        _customerName = customerName
        _customerCity = customerCity
        _customerEmail = customerEmail
        _customerPhone = customerPhone
        _quantityBalance = quantityBalance
        _schemeLevelName = schemeLevelName
        _rowNum = rowNum
    End Sub

    ''' <summary>
    ''' Reads each column from a DataRow rather than a data reader, so no close handling is
    ''' involved. The third argument of each call is the default supplied for that column.
    ''' </summary>
    Public Sub New(row As DataRow)
        _customerInformationID = MxDataUtility.TryGetValueFromRow(row, "CustomerInformationID", Int64.MinValue)
        ' Text columns default to Nothing here, while the dictionary constructor and Empty use
        ' String.Empty, so code checking for a missing value must allow for both.
        _customerName = MxDataUtility.TryGetValueFromRow(row, "CustomerName", DirectCast(Nothing, String))
        _customerCity = MxDataUtility.TryGetValueFromRow(row, "CustomerCity", DirectCast(Nothing, String))
        _customerEmail = MxDataUtility.TryGetValueFromRow(row, "CustomerEmail", DirectCast(Nothing, String))
        _customerPhone = MxDataUtility.TryGetValueFromRow(row, "CustomerPhone", DirectCast(Nothing, String))
        ' Double.MinValue is the default passed for the balance, matching Empty; a balance of 0 is
        ' a distinct value from this default.
        _quantityBalance = MxDataUtility.TryGetValueFromRow(row, "QuantityBalance", Double.MinValue)
        _schemeLevelName = MxDataUtility.TryGetValueFromRow(row, "SchemeLevelName", DirectCast(Nothing, String))
        _rowNum = MxDataUtility.TryGetValueFromRow(row, "RowNum", Int64.MinValue)
    End Sub

    ''' <summary>
    ''' Key names match the property names, and the default passed for each key equals the value
    ''' Empty uses for that field.
    ''' </summary>
    Public Sub New(dictionary As IDictionary)
        _customerInformationID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerInformationID", Int64.MinValue)
        _customerName = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerName", String.Empty)
        _customerCity = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerCity", String.Empty)
        _customerEmail = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerEmail", String.Empty)
        _customerPhone = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerPhone", String.Empty)
        _quantityBalance = MxDataUtility.TryGetValueFromDictionary(dictionary, "QuantityBalance", Double.MinValue)
        _schemeLevelName = MxDataUtility.TryGetValueFromDictionary(dictionary, "SchemeLevelName", String.Empty)
        _rowNum = MxDataUtility.TryGetValueFromDictionary(dictionary, "RowNum", Int64.MinValue)
    End Sub
    ''' <summary>
    ''' Goes through the setters, so _items on the new instance starts cleared. Fields are all value
    ''' types or strings, so the copy shares nothing mutable with source, and a Nothing source
    ''' throws NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal source As LoyaltySchemeCustomerForDisplay)
        Me.CustomerInformationID = source.CustomerInformationID
        Me.CustomerName = source.CustomerName
        Me.CustomerCity = source.CustomerCity
        Me.CustomerEmail = source.CustomerEmail
        Me.CustomerPhone = source.CustomerPhone
        Me.QuantityBalance = source.QuantityBalance
        Me.SchemeLevelName = source.SchemeLevelName
        Me.RowNum = source.RowNum
    End Sub


#End Region

#Region "Empty"

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Boxes each value-type field at build time. The dictionary then stays the same object
            ' until a setter runs, so entries a caller adds or changes in it are kept until then
            ' but never reach the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("CustomerInformationID", _customerInformationID)
                _items.Add("CustomerName", _customerName)
                _items.Add("CustomerCity", _customerCity)
                _items.Add("CustomerEmail", _customerEmail)
                _items.Add("CustomerPhone", _customerPhone)
                _items.Add("QuantityBalance", _quantityBalance)
                _items.Add("SchemeLevelName", _schemeLevelName)
                _items.Add("RowNum", _rowNum)
            End If
            Return _items
        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

    Public Shared ReadOnly Property Empty() As LoyaltySchemeCustomerForDisplay
        Get
            ' Built on first access and reused, so every caller gets this one instance and
            ' changing a property on it affects all later uses of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New LoyaltySchemeCustomerForDisplay
                With emptyInstance
                    .CustomerInformationID = Int64.MinValue
                    .CustomerName = String.Empty
                    .CustomerCity = String.Empty
                    .CustomerEmail = String.Empty
                    .CustomerPhone = String.Empty
                    .QuantityBalance = Double.MinValue
                    .SchemeLevelName = String.Empty
                    .RowNum = Int64.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As LoyaltySchemeCustomerForDisplay

#End Region

#Region "Property Information"

    ''' <summary>
    ''' Creates a fresh collection by reflection on every call. Each name must match a property
    ''' exactly, as GetProperty returns Nothing for a name it cannot find.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection()
        Dim pInfoType As Type = GetType(LoyaltySchemeCustomerForDisplay)
        properties.Add(pInfoType.GetProperty("CustomerInformationID"))
        properties.Add(pInfoType.GetProperty("CustomerName"))
        properties.Add(pInfoType.GetProperty("CustomerCity"))
        properties.Add(pInfoType.GetProperty("CustomerEmail"))
        properties.Add(pInfoType.GetProperty("CustomerPhone"))
        properties.Add(pInfoType.GetProperty("QuantityBalance"))
        properties.Add(pInfoType.GetProperty("SchemeLevelName"))
        properties.Add(pInfoType.GetProperty("RowNum"))
        Return properties
    End Function

#End Region

#Region "Reader Property Information"

    ''' <summary>
    ''' Returns the same eight properties as PropertyInformation, which is what
    ''' LoyaltySchemeCustomerForDisplayList.CreateReader hands to the reader wrapper.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return LoyaltySchemeCustomerForDisplay.PropertyInformation
    End Function

#End Region

End Class

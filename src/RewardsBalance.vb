' Carries one rewards balance record made of three Long identifiers and four Double amounts. The
' record can be filled from positional arguments, from the current row of a data reader, or from a
' dictionary keyed by property name. Each setter clears the cached Items dictionary, so the next
' read of Items rebuilds it from the current field values. Long.MinValue and Double.MinValue are
' the fallback handed to the reader and dictionary helpers, and they are also the values held by
' the shared Empty instance. PropertyInformation lists the same seven properties, in the same
' order as Items, for code that reads objects through reflection.
Imports System.Reflection
Imports System.Data
Imports RENVATEC.Utilities


<Serializable()> _
Public Class RewardsBalance
    Inherits MxBusinessObject


#Region "Private variables"
    Private _rewardsCustomerPointsID As Long
    Private _customerInformationID As Long
    Private _rewardsSchemeID As Long
    Private _quantity As Double
    Private _monetaryValue As Double
    Private _redeemQuantity As Double
    Private _redeemMonetaryValue As Double

#End Region


#Region "Public properties"

    Public Property RewardsCustomerPointsID() As Long
        Get
            Return _rewardsCustomerPointsID
        End Get
        Set(ByVal value As Long)
            _rewardsCustomerPointsID = value
            ' Dropping the cache here is what keeps Items in step with the fields; any new setter
            ' needs the same line, or Items will keep returning the old value.
            _items = Nothing
        End Set
    End Property

    Public Property CustomerInformationID() As Long
        Get
            Return _customerInformationID
        End Get
        Set(ByVal value As Long)
            _customerInformationID = value
            _items = Nothing
        End Set
    End Property

    Public Property RewardsSchemeID() As Long
        Get
            Return _rewardsSchemeID
        End Get
        Set(ByVal value As Long)
            _rewardsSchemeID = value
            _items = Nothing
        End Set
    End Property

    Public Property Quantity() As Double
        Get
            Return _quantity
        End Get
        Set(ByVal value As Double)
            _quantity = value
            _items = Nothing
        End Set
    End Property

    Public Property MonetaryValue() As Double
        Get
            Return _monetaryValue
        End Get
        Set(ByVal value As Double)
            _monetaryValue = value
            _items = Nothing
        End Set
    End Property

    Public Property RedeemQuantity() As Double
        Get
            Return _redeemQuantity
        End Get
        Set(ByVal value As Double)
            _redeemQuantity = value
            _items = Nothing
        End Set
    End Property

    Public Property RedeemMonetaryValue() As Double
        Get
            Return _redeemMonetaryValue
        End Get
        Set(ByVal value As Double)
            _redeemMonetaryValue = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors and initialisation"

    Public Sub New()
        ' intentionally left blank
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so there is no cached Items yet to clear.
    ''' </summary>
    Public Sub New(ByVal rewardsCustomerPointsID As Long, ByVal customerInformationID As Long, ByVal rewardsSchemeID As Long, ByVal quantity As Double, ByVal monetaryValue As Double, ByVal redeemQuantity As Double, ByVal redeemMonetaryValue As Double)
        _rewardsCustomerPointsID = rewardsCustomerPointsID
        _customerInformationID = customerInformationID
        _rewardsSchemeID = rewardsSchemeID
        _quantity = quantity
        _monetaryValue = monetaryValue
        _redeemQuantity = redeemQuantity
        _redeemMonetaryValue = redeemMonetaryValue
    End Sub

    ''' <summary>
    ''' closeAfterRead defaults to True, which suits reading a single row. A caller looping over
    ''' several rows of the same reader must pass False, because closing the reader here would end
    ''' its loop after the first row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Each column is looked up by the property's own name, with MinValue of the field type
        ' passed as the fallback, matching the values Empty uses.
        _rewardsCustomerPointsID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "RewardsCustomerPointsID", Long.MinValue)
        _customerInformationID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "CustomerInformationID", Long.MinValue)
        _rewardsSchemeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "RewardsSchemeID", Long.MinValue)
        _quantity = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Quantity", Double.MinValue)
        _monetaryValue = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "MonetaryValue", Double.MinValue)
        _redeemQuantity = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "RedeemQuantity", Double.MinValue)
        _redeemMonetaryValue = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "RedeemMonetaryValue", Double.MinValue)

        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same seven keys and MinValue fallbacks as the reader constructor, but has no source
    ''' to close.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _rewardsCustomerPointsID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "RewardsCustomerPointsID", Long.MinValue)
        _customerInformationID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "CustomerInformationID", Long.MinValue)
        _rewardsSchemeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "RewardsSchemeID", Long.MinValue)
        _quantity = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity", Double.MinValue)
        _monetaryValue = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "MonetaryValue", Double.MinValue)
        _redeemQuantity = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "RedeemQuantity", Double.MinValue)
        _redeemMonetaryValue = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "RedeemMonetaryValue", Double.MinValue)
    End Sub


#End Region

#Region "Members"
    ''' <summary>
    ''' Cache behind Items; Nothing means it must be rebuilt on the next access.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Built lazily from the fields. For example, after Quantity = 5 the setter has set
            ' _items to Nothing, so this call creates a new dictionary whose Quantity entry is
            ' 5.0. Edits made to the returned dictionary change only this cache, not the fields,
            ' and are lost at the next rebuild.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("RewardsCustomerPointsID", _rewardsCustomerPointsID)
                _items.Add("CustomerInformationID", _customerInformationID)
                _items.Add("RewardsSchemeID", _rewardsSchemeID)
                _items.Add("Quantity", _quantity)
                _items.Add("MonetaryValue", _monetaryValue)
                _items.Add("RedeemQuantity", _redeemQuantity)
                _items.Add("RedeemMonetaryValue", _redeemMonetaryValue)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region "Shared methods"

    ''' <summary>
    ''' Created on first access and then reused, so every caller gets the same instance; changing
    ''' its properties changes what Empty returns everywhere.
    ''' </summary>
    Private Shared _empty As RewardsBalance
    Public Shared ReadOnly Property Empty() As RewardsBalance
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New RewardsBalance
                With emptyInstance
                    .RewardsCustomerPointsID = Long.MinValue
                    .CustomerInformationID = Long.MinValue
                    .RewardsSchemeID = Long.MinValue
                    .Quantity = Double.MinValue
                    .MonetaryValue = Double.MinValue
                    .RedeemQuantity = Double.MinValue
                    .RedeemMonetaryValue = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call. GetProperty returns Nothing for a name that no longer
    ''' matches a public property, so renaming a property without updating its string here adds
    ''' Nothing to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        Dim t As Type = GetType(RewardsBalance)

        pic.Add(t.GetProperty("RewardsCustomerPointsID"))
        pic.Add(t.GetProperty("CustomerInformationID"))
        pic.Add(t.GetProperty("RewardsSchemeID"))
        pic.Add(t.GetProperty("Quantity"))
        pic.Add(t.GetProperty("MonetaryValue"))
        pic.Add(t.GetProperty("RedeemQuantity"))
        pic.Add(t.GetProperty("RedeemMonetaryValue"))

        Return pic
    End Function
#End Region


End Class

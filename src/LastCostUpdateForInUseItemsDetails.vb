' Holds one row of item cost data as a change-notifying entity: store number, item code and
' description, the date of the last price change and the last cost. Instances come from explicit
' values, from the current row of an IDataReader or from an IDictionary. Each setter writes only
' on a real change, clears the cached Items dictionary, then raises OnPropertyChanged. Empty and
' PropertyInformation cover the same five properties, in the same order, as the loaders.
Imports System.Data
Imports System.Diagnostics
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
    Public Class LastCostUpdateForInUseItemsDetails
    Inherits EntityBase


#Region " Field Declarations "
    ''' <summary>
    ''' Backing fields written directly by the constructors with no change notification; the setters
    ''' below are the guarded path.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _storeNumber As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _itemDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _lastPriceChange As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _lastCost As Decimal
#End Region

  
#Region " Public Properties "

    Public Overridable Property StoreNumber() As Long
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As Long)
            ' Boxing a Long never yields Nothing, so only the Equals clause can be true. The field
            ' changes, and an event is raised, only for a different value.
            If (CObj(_storeNumber) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_storeNumber) Is Nothing) Then
                _storeNumber = value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property
  
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' The first clause covers a Nothing field and short-circuits before _itemCode.Equals
            ' is called on it. The comparison is ordinal, so a change of case alone counts as a
            ' change.
            If (_itemCode Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso Not _itemCode Is Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
  
    Public Overridable Property ItemDescription() As String
        Get
            Return _itemDescription
        End Get
        Set(ByVal value As String)
            If (_itemDescription Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _itemDescription.Equals(value)) OrElse (value Is Nothing AndAlso Not _itemDescription Is Nothing) Then
                _itemDescription = value
                _items = Nothing
                OnPropertyChanged("ItemDescription")
            End If
        End Set
    End Property
  
    Public Overridable Property LastPriceChange() As DateTime
        Get
            Return _lastPriceChange
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.Equals compares ticks only. A value at the same instant but with a
            ' different Kind is therefore equal, so assigning it raises no event and the old Kind
            ' stays.
            If (CObj(_lastPriceChange) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _lastPriceChange.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_lastPriceChange) Is Nothing) Then
                _lastPriceChange = value
                _items = Nothing
                OnPropertyChanged("LastPriceChange")
            End If
        End Set
    End Property

    Public Overridable Property LastCost() As Decimal
        Get
            Return _lastCost
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares value, not scale, so setting 10.50 over 10.5 is ignored.
            If (CObj(_lastCost) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _lastCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_lastCost) Is Nothing) Then
                _lastCost = value
                _items = Nothing
                OnPropertyChanged("LastCost")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Fields stay at their type defaults (0, Nothing and DateTime.MinValue), not the values held
    ''' by Empty.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Writes the fields directly, so no notifications are raised, and Items is built on its first
    ''' read.
    ''' </summary>
    Public Sub New(ByVal storeNumber As Long, ByVal itemCode As String, ByVal itemDescription As String, ByVal lastPriceChange As DateTime, ByVal lastCost As Decimal)

        _storeNumber = storeNumber
        _itemCode = itemCode
        _itemDescription = itemDescription
        _lastPriceChange = lastPriceChange
        _lastCost = lastCost
    End Sub

    Public Sub New(ByVal reader As IDataReader)

        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Loads the row the reader is already on without calling Read. The date falls back to
    ''' MxConstants.DATETIME_NULL and the strings to Nothing. The list passes False for
    ''' closeAfterRead so the reader survives for the next row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        _storeNumber = DataHelper.TryGetValueFromReader(Of Long)(reader, "StoreNumber", Long.MinValue)
        _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _itemDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemDescription", Nothing)
        _lastPriceChange = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "LastPriceChange", MxConstants.DATETIME_NULL)
        _lastCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "LastCost", Decimal.MinValue)
        
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Keys match Items, so a dictionary from Items can be passed back in. Strings fall back to
    ''' String.Empty here, not Nothing as in the reader constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _storeNumber = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "StoreNumber", Long.MinValue)
        _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _itemDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemDescription", String.Empty)
        _lastPriceChange = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "LastPriceChange", MxConstants.DATETIME_NULL)
        _lastCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LastCost", Decimal.MinValue)
    End Sub

#End Region

#Region " Custom Code "

    ''' <summary>
    ''' Lazy snapshot keyed by property name. Nothing means it must be rebuilt, and every setter
    ''' resets it.
    ''' </summary>
    Dim _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Returns the shared cached dictionary until a setter clears it. Values are boxed at build
    ''' time, so a later setter leaves an already returned dictionary unchanged and only drops the
    ''' cache.
    ''' </summary>
    <XmlIgnore()> _
Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Build Dictionary on First Request
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("StoreNumber", _storeNumber)
                _items.Add("ItemCode", _itemCode)
                _items.Add("ItemDescription", _itemDescription)
                _items.Add("LastPriceChange", _lastPriceChange)
                _items.Add("LastCost", _lastCost)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Custom Code- Empty, Reader Property Information "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As LastCostUpdateForInUseItemsDetails

    Public Shared ReadOnly Property [Empty]() As LastCostUpdateForInUseItemsDetails
        Get

            ' Created once; the same instance is then returned to every caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New LastCostUpdateForInUseItemsDetails

                ' Empty : set the properties here
                With emptyInstance
                    ' Empty holds String.Empty for the text fields, while the reader constructor
                    ' gives Nothing for null columns, so a loaded row does not match Empty field
                    ' for field.
                    .StoreNumber = System.Int64.MinValue
                    .ItemCode = String.Empty
                    .ItemDescription = String.Empty
                    .LastPriceChange = MxConstants.DATETIME_NULL
                    .LastCost = Decimal.MinValue
                End With
                _empty = emptyInstance


            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Returns a new collection on each call. GetProperty yields Nothing for a name that matches no
    ''' public property, so these strings must follow any rename.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim pic As New PropertyInfoCollection

        Dim t As Type = GetType(LastCostUpdateForInUseItemsDetails)

        pic.Add(t.GetProperty("StoreNumber"))
        pic.Add(t.GetProperty("ItemCode"))
        pic.Add(t.GetProperty("ItemDescription"))
        pic.Add(t.GetProperty("LastPriceChange"))
        pic.Add(t.GetProperty("LastCost"))


        Return pic
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation; the list's CreateReader passes the result to
    ''' MxBusinessObjectDataReader.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

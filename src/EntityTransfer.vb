' Holds one transfer record made of seven from_ string values, seven matching To_ string values,
' two entity IDs, receiveDate and TransferCost, plus a list type that fills itself from a data
' reader. Values arrive through positional arguments, the current row of an IDataReader, an
' IDictionary or another record. Each property setter clears the cached Items dictionary, and
' Items rebuilds it from the fields when it is next read. The list constructor reads every row
' with closeAfterRead False and closes the reader once at the end.
Imports System.ComponentModel
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class AccountExportTransfer
    Inherits MxBusinessObject

    ''' <summary>
    ''' The seven from_ fields and the seven _to_ fields below mirror each other one for one. The
    ''' constructors, Items and Empty all handle them in the same order, so a new field has to be
    ''' added in each of those places.
    ''' </summary>
    Private _from_eCompanyNumber As String
    Private _from_eCountryCode As String
    Private _from_eBrandID As String
    Private _from_eCostCenter As String
    Private _from_eStateCode As String
    Private _from_glCompanyTransferAccountNumber As String
    Private _from_glCompanyTransferAccountName As String
    Private _to_eCompanyNumber As String
    Private _to_eCountryCode As String
    Private _to_eBrandID As String
    Private _to_eCostCenter As String
    Private _to_eStateCode As String
    Private _to_glCompanyTransferAccountNumber As String
    Private _to_glCompanyTransferAccountName As String
    ''' <summary>
    ''' Long.MinValue is the fallback that the reader and dictionary constructors pass for both IDs,
    ''' and it is also the value Empty assigns, so it marks an ID that was not supplied.
    ''' </summary>
    Private _transferFromEntityID As Long
    Private _transferToEntityID As Long
    ''' <summary>
    ''' MxConstants.DATETIME_NULL plays the same role for this date in the reader and dictionary
    ''' constructors and in Empty.
    ''' </summary>
    Private _receiveDate As Date
    ''' <summary>
    ''' Decimal.MinValue is both the fallback and the Empty value here. Adding any negative amount
    ''' to it throws OverflowException, so sums over TransferCost need to test for it.
    ''' </summary>
    Private _transferCost As Decimal

    ''' <summary>
    ''' Cache for Items; Nothing means it is stale or not yet built. If a caller reads Items and
    ''' then sets TransferCost from 10 to 12, the next read of Items builds a fresh dictionary
    ''' holding 12.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Every property in this class follows the same pattern: store the value, then drop the Items
    ''' cache. None of them validates or trims its value, so Nothing and empty strings pass straight
    ''' through.
    ''' </summary>
    Public Property from_eCompanyNumber() As String
        Get
            Return _from_eCompanyNumber
        End Get
        Set(ByVal Value As String)
            _from_eCompanyNumber = Value
            _items = Nothing
        End Set
    End Property

    Public Property from_eCountryCode() As String
        Get
            Return _from_eCountryCode
        End Get
        Set(ByVal Value As String)
            _from_eCountryCode = Value
            _items = Nothing
        End Set
    End Property

    Public Property from_eBrandID() As String
        Get
            Return _from_eBrandID
        End Get
        Set(ByVal Value As String)
            _from_eBrandID = Value
            _items = Nothing
        End Set
    End Property

    Public Property from_eCostCenter() As String
        Get
            Return _from_eCostCenter
        End Get
        Set(ByVal Value As String)
            _from_eCostCenter = Value
            _items = Nothing
        End Set
    End Property

    Public Property from_eStateCode() As String
        Get
            Return _from_eStateCode
        End Get
        Set(ByVal Value As String)
            _from_eStateCode = Value
            _items = Nothing
        End Set
    End Property

    Public Property from_glCompanyTransferAccountNumber() As String
        Get
            Return _from_glCompanyTransferAccountNumber
        End Get
        Set(ByVal Value As String)
            _from_glCompanyTransferAccountNumber = Value
            _items = Nothing
        End Set
    End Property

    Public Property from_glCompanyTransferAccountName() As String
        Get
            Return _from_glCompanyTransferAccountName
        End Get
        Set(ByVal Value As String)
            _from_glCompanyTransferAccountName = Value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The To_ properties start with a capital letter, unlike the from_ ones. The reader columns,
    ''' dictionary keys and Items keys use these same spellings, and the Items dictionary uses the
    ''' default case-sensitive comparer, so lookups by key must match the case exactly.
    ''' </summary>
    Public Property To_eCompanyNumber() As String
        Get
            Return _to_eCompanyNumber
        End Get
        Set(ByVal Value As String)
            _to_eCompanyNumber = Value
            _items = Nothing
        End Set
    End Property

    Public Property To_eCountryCode() As String
        Get
            Return _to_eCountryCode
        End Get
        Set(ByVal Value As String)
            _to_eCountryCode = Value
            _items = Nothing
        End Set
    End Property

    Public Property To_eBrandID() As String
        Get
            Return _to_eBrandID
        End Get
        Set(ByVal Value As String)
            _to_eBrandID = Value
            _items = Nothing
        End Set
    End Property

    Public Property To_eCostCenter() As String
        Get
            Return _to_eCostCenter
        End Get
        Set(ByVal Value As String)
            _to_eCostCenter = Value
            _items = Nothing
        End Set
    End Property

    Public Property To_eStateCode() As String
        Get
            Return _to_eStateCode
        End Get
        Set(ByVal Value As String)
            _to_eStateCode = Value
            _items = Nothing
        End Set
    End Property

    Public Property To_glCompanyTransferAccountNumber() As String
        Get
            Return _to_glCompanyTransferAccountNumber
        End Get
        Set(ByVal Value As String)
            _to_glCompanyTransferAccountNumber = Value
            _items = Nothing
        End Set
    End Property

    Public Property To_glCompanyTransferAccountName() As String
        Get
            Return _to_glCompanyTransferAccountName
        End Get
        Set(ByVal Value As String)
            _to_glCompanyTransferAccountName = Value
            _items = Nothing
        End Set
    End Property

    Public Property TransferFromEntityID() As Long
        Get
            Return _transferFromEntityID
        End Get
        Set(ByVal Value As Long)
            _transferFromEntityID = Value
            _items = Nothing
        End Set
    End Property

    Public Property TransferToEntityID() As Long
        Get
            Return _transferToEntityID
        End Get
        Set(ByVal Value As Long)
            _transferToEntityID = Value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' receiveDate keeps a lowercase first letter in the property name, the reader column, the
    ''' dictionary key and the Items key.
    ''' </summary>
    Public Property receiveDate() As Date
        Get
            Return _receiveDate
        End Get
        Set(ByVal Value As Date)
            _receiveDate = Value
            _items = Nothing
        End Set
    End Property

    Public Property TransferCost() As Decimal
        Get
            Return _transferCost
        End Get
        Set(ByVal Value As Decimal)
            _transferCost = Value
            _items = Nothing
        End Set
    End Property

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Assigns the fields directly in argument order. The 18 parameters follow the fields'
    ''' declaration order, and most of them are strings, so swapping two string arguments still
    ''' compiles.
    ''' </summary>
    Public Sub New(ByVal from_eCompanyNumber As String, ByVal from_eCountryCode As String, ByVal from_eBrandID As String, ByVal from_eCostCenter As String, ByVal from_eStateCode As String, ByVal from_glCompanyTransferAccountNumber As String, ByVal from_glCompanyTransferAccountName As String, ByVal to_eCompanyNumber As String, ByVal to_eCountryCode As String, ByVal to_eBrandID As String, ByVal to_eCostCenter As String, ByVal to_eStateCode As String, ByVal to_glCompanyTransferAccountNumber As String, ByVal to_glCompanyTransferAccountName As String, ByVal transferFromEntityID As Long, ByVal transferToEntityID As Long, ByVal receiveDate As Date, ByVal transferCost As Decimal)
        _from_eCompanyNumber = from_eCompanyNumber
        _from_eCountryCode = from_eCountryCode
        _from_eBrandID = from_eBrandID
        _from_eCostCenter = from_eCostCenter
        _from_eStateCode = from_eStateCode
        _from_glCompanyTransferAccountNumber = from_glCompanyTransferAccountNumber
        _from_glCompanyTransferAccountName = from_glCompanyTransferAccountName
        _to_eCompanyNumber = to_eCompanyNumber
        _to_eCountryCode = to_eCountryCode
        _to_eBrandID = to_eBrandID
        _to_eCostCenter = to_eCostCenter
        _to_eStateCode = to_eStateCode
        _to_glCompanyTransferAccountNumber = to_glCompanyTransferAccountNumber
        _to_glCompanyTransferAccountName = to_glCompanyTransferAccountName
        _transferFromEntityID = transferFromEntityID
        _transferToEntityID = transferToEntityID
        _receiveDate = receiveDate
        _transferCost = transferCost
    End Sub
    ''' <summary>
    ''' Reads the row the reader is already positioned on without calling Read, so the caller must
    ''' advance the reader first. Missing strings become Nothing here, but String.Empty in the
    ''' dictionary constructor and in Empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _from_eCompanyNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "from_eCompanyNumber", Nothing)
        _from_eCountryCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "from_eCountryCode", Nothing)
        _from_eBrandID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "from_eBrandID", Nothing)
        _from_eCostCenter = MxDataUtility.TryGetValueFromReader(Of String)(reader, "from_eCostCenter", Nothing)
        _from_eStateCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "from_eStateCode", Nothing)
        _from_glCompanyTransferAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "from_glCompanyTransferAccountNumber", Nothing)
        _from_glCompanyTransferAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "from_glCompanyTransferAccountName", Nothing)
        _to_eCompanyNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "To_eCompanyNumber", Nothing)
        _to_eCountryCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "To_eCountryCode", Nothing)
        _to_eBrandID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "To_eBrandID", Nothing)
        _to_eCostCenter = MxDataUtility.TryGetValueFromReader(Of String)(reader, "To_eCostCenter", Nothing)
        _to_eStateCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "To_eStateCode", Nothing)
        _to_glCompanyTransferAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "To_glCompanyTransferAccountNumber", Nothing)
        _to_glCompanyTransferAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "To_glCompanyTransferAccountName", Nothing)
        _transferFromEntityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "TransferFromEntityID", Long.MinValue)
        _transferToEntityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "TransferToEntityID", Long.MinValue)
        _receiveDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "receiveDate", MxConstants.DATETIME_NULL)
        _transferCost = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TransferCost", Decimal.MinValue)

        ' Closing here ends the reader for every later row, which is why AccountExportTransferList
        ' passes False.
        If closeAfterRead Then reader.Close()
    End Sub
    ''' <summary>
    ''' Each key is looked up with the same spelling as its property, including the lowercase from_
    ''' prefix, the lowercase receiveDate and the capital To_ prefix. The fallbacks match the values
    ''' Empty assigns.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _from_eCompanyNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "from_eCompanyNumber", String.Empty)
        _from_eCountryCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "from_eCountryCode", String.Empty)
        _from_eBrandID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "from_eBrandID", String.Empty)
        _from_eCostCenter = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "from_eCostCenter", String.Empty)
        _from_eStateCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "from_eStateCode", String.Empty)
        _from_glCompanyTransferAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "from_glCompanyTransferAccountNumber", String.Empty)
        _from_glCompanyTransferAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "from_glCompanyTransferAccountName", String.Empty)
        _to_eCompanyNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "To_eCompanyNumber", String.Empty)
        _to_eCountryCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "To_eCountryCode", String.Empty)
        _to_eBrandID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "To_eBrandID", String.Empty)
        _to_eCostCenter = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "To_eCostCenter", String.Empty)
        _to_eStateCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "To_eStateCode", String.Empty)
        _to_glCompanyTransferAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "To_glCompanyTransferAccountNumber", String.Empty)
        _to_glCompanyTransferAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "To_glCompanyTransferAccountName", String.Empty)
        _transferFromEntityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "TransferFromEntityID", Long.MinValue)
        _transferToEntityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "TransferToEntityID", Long.MinValue)
        _receiveDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "receiveDate", MxConstants.DATETIME_NULL)
        _transferCost = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferCost", Decimal.MinValue)
    End Sub
    ''' <summary>
    ''' Copies through the property setters, so source must not be Nothing. Value fields are copied
    ''' and string references are shared; .NET strings are immutable, so later changes to either
    ''' record don't reach the other.
    ''' </summary>
    Public Sub New(ByVal source As AccountExportTransfer)

        Me.from_eCompanyNumber = source.from_eCompanyNumber
        Me.from_eCountryCode = source.from_eCountryCode
        Me.from_eBrandID = source.from_eBrandID
        Me.from_eCostCenter = source.from_eCostCenter
        Me.from_eStateCode = source.from_eStateCode
        Me.from_glCompanyTransferAccountNumber = source.from_glCompanyTransferAccountNumber
        Me.from_glCompanyTransferAccountName = source.from_glCompanyTransferAccountName
        Me.To_eCompanyNumber = source.To_eCompanyNumber
        Me.To_eCountryCode = source.To_eCountryCode
        Me.To_eBrandID = source.To_eBrandID
        Me.To_eCostCenter = source.To_eCostCenter
        Me.To_eStateCode = source.To_eStateCode
        Me.To_glCompanyTransferAccountNumber = source.To_glCompanyTransferAccountNumber
        Me.To_glCompanyTransferAccountName = source.To_glCompanyTransferAccountName
        Me.TransferFromEntityID = source.TransferFromEntityID
        Me.TransferToEntityID = source.TransferToEntityID
        Me.receiveDate = source.receiveDate
        Me.TransferCost = source.TransferCost
    End Sub

    ''' <summary>
    ''' XmlIgnore stops XmlSerializer from trying to serialize the Dictionary type, which it cannot
    ''' handle. The dictionary is built once from the fields, holding 18 entries keyed by the
    ''' property names, and the same instance is returned until a setter clears it.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("from_eCompanyNumber", _from_eCompanyNumber)
                _items.Add("from_eCountryCode", _from_eCountryCode)
                _items.Add("from_eBrandID", _from_eBrandID)
                _items.Add("from_eCostCenter", _from_eCostCenter)
                _items.Add("from_eStateCode", _from_eStateCode)
                _items.Add("from_glCompanyTransferAccountNumber", _from_glCompanyTransferAccountNumber)
                _items.Add("from_glCompanyTransferAccountName", _from_glCompanyTransferAccountName)
                _items.Add("To_eCompanyNumber", _to_eCompanyNumber)
                _items.Add("To_eCountryCode", _to_eCountryCode)
                _items.Add("To_eBrandID", _to_eBrandID)
                _items.Add("To_eCostCenter", _to_eCostCenter)
                _items.Add("To_eStateCode", _to_eStateCode)
                _items.Add("To_glCompanyTransferAccountNumber", _to_glCompanyTransferAccountNumber)
                _items.Add("To_glCompanyTransferAccountName", _to_glCompanyTransferAccountName)
                _items.Add("TransferFromEntityID", _transferFromEntityID)
                _items.Add("TransferToEntityID", _transferToEntityID)
                _items.Add("receiveDate", _receiveDate)
                _items.Add("TransferCost", _transferCost)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shared instance created on first access. Every caller gets the same object, so a property
    ''' set on it changes Empty for all later callers.
    ''' </summary>
    Private Shared _empty As AccountExportTransfer
    Public Shared ReadOnly Property [Empty]() As AccountExportTransfer
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New AccountExportTransfer()
                With emptyInstance
                    ' Strings are set to String.Empty rather than Nothing, so Empty matches
                    ' records from the dictionary constructor but not the Nothing strings from the
                    ' reader constructor.
                    .from_eCompanyNumber = String.Empty
                    .from_eCountryCode = String.Empty
                    .from_eBrandID = String.Empty
                    .from_eCostCenter = String.Empty
                    .from_eStateCode = String.Empty
                    .from_glCompanyTransferAccountNumber = String.Empty
                    .from_glCompanyTransferAccountName = String.Empty
                    .To_eCompanyNumber = String.Empty
                    .To_eCountryCode = String.Empty
                    .To_eBrandID = String.Empty
                    .To_eCostCenter = String.Empty
                    .To_eStateCode = String.Empty
                    .To_glCompanyTransferAccountNumber = String.Empty
                    .To_glCompanyTransferAccountName = String.Empty
                    .TransferFromEntityID = Long.MinValue
                    .TransferToEntityID = Long.MinValue
                    .receiveDate = MxConstants.DATETIME_NULL
                    .TransferCost = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
End Class

<System.Serializable()> _
Public Class AccountExportTransferList
    Inherits System.Collections.Generic.List(Of AccountExportTransfer)

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Reads every row, building each record with closeAfterRead False so the reader stays open
    ''' between rows. There is no closeAfterRead parameter, so the reader is always closed once the
    ''' loop ends. With no Try block, that close is reached only when every row reads without an
    ''' exception.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()

        Do While reader.Read
            Me.Add(New AccountExportTransfer(reader, False))
        Loop

        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns a new list of the same record references, typed as the base class. Adding or
    ''' removing items on either list doesn't affect the other, but a property change on a record
    ''' shows in both.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

End Class

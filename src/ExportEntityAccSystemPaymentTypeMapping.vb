' Represents the link between an export entity, an accounting system ID and a payment type, with
' the payment type's name and two pairs of account name and number strings. An instance is filled
' from the current row of a data reader, from a dictionary, from another instance or from explicit
' values. Setters keep the lazily built Items dictionary consistent by discarding it on every real
' change. PropertyInformation and ReaderPropertyInformation return the same eight properties in
' declaration order. Empty supplies one shared instance holding the same sentinel values the
' reader and dictionary constructors fall back to.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data
Imports System.Xml.Serialization

<Serializable()> _
Public Class ExportEntityAccSystemPaymentTypeMapping
  Inherits EntityBase

#Region "Properties"
  Public Overridable Property ExportEntityID() As Long
    Get
      Return _exportEntityID
    End Get
    Set(ByVal value As Long)
      ' For Long, Nothing is 0, so the three clauses amount to "value differs from the field". For
      ' example, 0 to Long.MinValue is a change, while 42 to 42 leaves the field, the cache and
      ' the notification untouched.
      If _exportEntityID = Nothing AndAlso value <> Nothing OrElse _exportEntityID <> Nothing AndAlso _exportEntityID.Equals(value) = False OrElse value = Nothing AndAlso _exportEntityID <> Nothing Then
        _exportEntityID = value
        _items = Nothing
        OnPropertyChanged("ExportEntityID")
      End If
    End Set
  End Property
  Public Overridable Property AccSystemID() As Long
    Get
      Return _accSystemID
    End Get
    Set(ByVal value As Long)
      If _accSystemID = Nothing AndAlso value <> Nothing OrElse _accSystemID <> Nothing AndAlso _accSystemID.Equals(value) = False OrElse value = Nothing AndAlso _accSystemID <> Nothing Then
        _accSystemID = value
        _items = Nothing
        OnPropertyChanged("AccSystemID")
      End If
    End Set
  End Property
  Public Overridable Property PaymentTypeID() As Long
    Get
      Return _paymentTypeID
    End Get
    Set(ByVal value As Long)
      If _paymentTypeID = Nothing AndAlso value <> Nothing OrElse _paymentTypeID <> Nothing AndAlso _paymentTypeID.Equals(value) = False OrElse value = Nothing AndAlso _paymentTypeID <> Nothing Then
        _paymentTypeID = value
        _items = Nothing
        OnPropertyChanged("PaymentTypeID")
      End If
    End Set
  End Property
  Public Overridable Property PaymentTypeName() As String
    Get
      Return _paymentTypeName
    End Get
    Set(ByVal value As String)
      ' String.Equals here is ordinal and case-sensitive, and a move between Nothing and "" is
      ' treated as a change. The same rule applies to the four account string setters below.
      If _paymentTypeName Is Nothing AndAlso Not value Is Nothing OrElse Not _paymentTypeName Is Nothing AndAlso _paymentTypeName.Equals(value) = False OrElse value Is Nothing AndAlso Not _paymentTypeName Is Nothing Then
        _paymentTypeName = value
        _items = Nothing
        OnPropertyChanged("PaymentTypeName")
      End If
    End Set
  End Property
  Public Overridable Property AccountName() As String
    Get
      Return _accountName
    End Get
    Set(ByVal value As String)
      If _accountName Is Nothing AndAlso Not value Is Nothing OrElse Not _accountName Is Nothing AndAlso _accountName.Equals(value) = False OrElse value Is Nothing AndAlso Not _accountName Is Nothing Then
        _accountName = value
        _items = Nothing
        OnPropertyChanged("AccountName")
      End If
    End Set
  End Property
  Public Overridable Property AccountNumber() As String
    Get
      Return _accountNumber
    End Get
    Set(ByVal value As String)
      If _accountNumber Is Nothing AndAlso Not value Is Nothing OrElse Not _accountNumber Is Nothing AndAlso _accountNumber.Equals(value) = False OrElse value Is Nothing AndAlso Not _accountNumber Is Nothing Then
        _accountNumber = value
        _items = Nothing
        OnPropertyChanged("AccountNumber")
      End If
    End Set
  End Property
  Public Overridable Property AccountNameAdditional() As String
    Get
      Return _accountNameAdditional
    End Get
    Set(ByVal value As String)
      If _accountNameAdditional Is Nothing AndAlso Not value Is Nothing OrElse Not _accountNameAdditional Is Nothing AndAlso _accountNameAdditional.Equals(value) = False OrElse value Is Nothing AndAlso Not _accountNameAdditional Is Nothing Then
        _accountNameAdditional = value
        _items = Nothing
        OnPropertyChanged("AccountNameAdditional")
      End If
    End Set
  End Property
  Public Overridable Property AccountNumberAdditional() As String
    Get
      Return _accountNumberAdditional
    End Get
    Set(ByVal value As String)
      If _accountNumberAdditional Is Nothing AndAlso Not value Is Nothing OrElse Not _accountNumberAdditional Is Nothing AndAlso _accountNumberAdditional.Equals(value) = False OrElse value Is Nothing AndAlso Not _accountNumberAdditional Is Nothing Then
        _accountNumberAdditional = value
        _items = Nothing
        OnPropertyChanged("AccountNumberAdditional")
      End If
    End Set
  End Property

  Private _exportEntityID As Long
  Private _accSystemID As Long
  Private _paymentTypeID As Long
  Private _paymentTypeName As String
  Private _accountName As String
  Private _accountNumber As String
  Private _accountNameAdditional As String
  Private _accountNumberAdditional As String
  ''' <summary>
  ''' Remains Nothing until Items is first read; every setter that changes a value sets it back to
  ''' Nothing.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)

#End Region

#Region "Constructor"
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Assigns fields directly, so no OnPropertyChanged calls are made and the cache starts empty.
  ''' </summary>
  Public Sub New(ByVal exportEntityID As Long, ByVal accSystemID As Long, ByVal paymentTypeID As Long, ByVal paymentTypeName As String, ByVal accountName As String, ByVal accountNumber As String, ByVal accountNameAdditional As String, ByVal accountNumberAdditional As String)
    _exportEntityID = exportEntityID
    _accSystemID = accSystemID
    _paymentTypeID = paymentTypeID
    _paymentTypeName = paymentTypeName
    _accountName = accountName
    _accountNumber = accountNumber
    _accountNameAdditional = accountNameAdditional
    _accountNumberAdditional = accountNumberAdditional
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Reads just the reader's current row. The IDs fall back to Long.MinValue, matching Empty, but
  ''' the five strings fall back to Nothing where Empty uses String.Empty. The one-argument overload
  ''' passes True, which closes the reader after this row.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    _exportEntityID = MxDataUtility.TryGetValueFromReader(reader, "ExportEntityID", Long.MinValue)
    _accSystemID = MxDataUtility.TryGetValueFromReader(reader, "AccSystemID", Long.MinValue)
    _paymentTypeID = MxDataUtility.TryGetValueFromReader(reader, "PaymentTypeID", Long.MinValue)
    _paymentTypeName = MxDataUtility.TryGetValueFromReader(reader, "PaymentTypeName", CType(Nothing, String))
    _accountName = MxDataUtility.TryGetValueFromReader(reader, "AccountName", CType(Nothing, String))
    _accountNumber = MxDataUtility.TryGetValueFromReader(reader, "AccountNumber", CType(Nothing, String))
    _accountNameAdditional = MxDataUtility.TryGetValueFromReader(reader, "AccountNameAdditional", CType(Nothing, String))
    _accountNumberAdditional = MxDataUtility.TryGetValueFromReader(reader, "AccountNumberAdditional", CType(Nothing, String))
    If closeAfterRead Then
      reader.Close()
    End If
  End Sub

  ''' <summary>
  ''' Uses the same Long.MinValue fallbacks for the IDs but falls back to String.Empty for all five
  ''' strings, so a missing key gives "" here and Nothing from the reader constructor.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
    _exportEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExportEntityID", Long.MinValue)
    _accSystemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccSystemID", Long.MinValue)
    _paymentTypeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "PaymentTypeID", Long.MinValue)
    _paymentTypeName = MxDataUtility.TryGetValueFromDictionary(dictionary, "PaymentTypeName", String.Empty)
    _accountName = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountName", String.Empty)
    _accountNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountNumber", String.Empty)
    _accountNameAdditional = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountNameAdditional", String.Empty)
    _accountNumberAdditional = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountNumberAdditional", String.Empty)
  End Sub

  ''' <summary>
  ''' Routes each value through its setter, so IDs of 0 and strings that are Nothing stay at the
  ''' defaults silently, and every other value raises a notification.
  ''' </summary>
  Public Sub New(ByVal source As ExportEntityAccSystemPaymentTypeMapping)
    With source
      Me.ExportEntityID = .ExportEntityID
      Me.AccSystemID = .AccSystemID
      Me.PaymentTypeID = .PaymentTypeID
      Me.PaymentTypeName = .PaymentTypeName
      Me.AccountName = .AccountName
      Me.AccountNumber = .AccountNumber
      Me.AccountNameAdditional = .AccountNameAdditional
      Me.AccountNumberAdditional = .AccountNumberAdditional
    End With
  End Sub

#End Region

#Region "Methods"
  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' Keys match the property names. Value-type fields are boxed when the dictionary is built,
      ' so the snapshot reflects setter changes only because each setter clears it.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("ExportEntityID", _exportEntityID)
        _items.Add("AccSystemID", _accSystemID)
        _items.Add("PaymentTypeID", _paymentTypeID)
        _items.Add("PaymentTypeName", _paymentTypeName)
        _items.Add("AccountName", _accountName)
        _items.Add("AccountNumber", _accountNumber)
        _items.Add("AccountNameAdditional", _accountNameAdditional)
        _items.Add("AccountNumberAdditional", _accountNumberAdditional)
      End If
      Return _items
    End Get
  End Property

  'Hold a copy of the empty.
  Private Shared _empty As ExportEntityAccSystemPaymentTypeMapping
  Public Shared ReadOnly Property Empty() As ExportEntityAccSystemPaymentTypeMapping
    Get
      ' Only the first call builds the instance; later calls return that same object. Each setter
      ' fires here because Long.MinValue differs from 0 and String.Empty differs from Nothing.
      If _empty Is Nothing Then
        Dim emptyInstance As New ExportEntityAccSystemPaymentTypeMapping
        With emptyInstance
          .ExportEntityID = Long.MinValue
          .AccSystemID = Long.MinValue
          .PaymentTypeID = Long.MinValue
          .PaymentTypeName = String.Empty
          .AccountName = String.Empty
          .AccountNumber = String.Empty
          .AccountNameAdditional = String.Empty
          .AccountNumberAdditional = String.Empty
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  ''' <summary>
  ''' The order of this list sets the column order that reader-based consumers see.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim propertyInfoList As New PropertyInfoCollection()
    With GetType(ExportEntityAccSystemPaymentTypeMapping)
      propertyInfoList.Add(.GetProperty("ExportEntityID"))
      propertyInfoList.Add(.GetProperty("AccSystemID"))
      propertyInfoList.Add(.GetProperty("PaymentTypeID"))
      propertyInfoList.Add(.GetProperty("PaymentTypeName"))
      propertyInfoList.Add(.GetProperty("AccountName"))
      propertyInfoList.Add(.GetProperty("AccountNumber"))
      propertyInfoList.Add(.GetProperty("AccountNameAdditional"))
      propertyInfoList.Add(.GetProperty("AccountNumberAdditional"))
    End With
    Return propertyInfoList
  End Function

  ''' <summary>
  ''' Returns the full property set because this class has no collection properties to leave out.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
  End Function
#End Region

End Class

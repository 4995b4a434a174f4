' Holds one imported card record of three strings (card number, PIN code and currency code) and
' exposes it through IImportable. Values arrive through constructors that read an IDataReader, an
' IDictionary or another instance. Setters that really change a value call OnPropertyChanged and
' drop the cached Items dictionary, which the Items getter rebuilds on its next read. Validation
' is handed to an optional IValidator assigned through ExternalValidator.
Option Explicit On

<Serializable()> _
Public Class RegularCardImport
  Inherits Brinofen.Common.Domain.EntityBase
  Implements IImportable


#Region " Getters/Setters  "

  ''' <summary>
  ''' Defaults to True, so a record counts as having the right field count until a caller sets it
  ''' otherwise.
  ''' </summary>
  Private _fieldCountCorrect As Boolean = True
  Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
    Get
      Return _fieldCountCorrect
    End Get
    Set(ByVal Value As Boolean)
      _fieldCountCorrect = Value
    End Set
  End Property

  ''' <summary>
  ''' Always Nothing, so the record offers no entity ID of its own.
  ''' </summary>
  Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
    Return Nothing
  End Function


  Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
    Get
      ' For card number 4000 this yields "CardNumber: 4000 | ", trailing separator included; a
      ' Nothing card number leaves the text after the colon empty.
      Return String.Format("CardNumber: {0} | ", CardNumber)

    End Get
  End Property

  Private _recordImported As Boolean = False
  Public Property RecordImported() As Boolean Implements IImportable.RecordImported
    Get
      Return _recordImported
    End Get
    Set(ByVal Value As Boolean)
      _recordImported = Value
    End Set
  End Property

  <System.Xml.Serialization.XmlIgnore()> _
  Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
    Get
      ' Each read returns a new empty dictionary and the setter discards its value, so entries
      ' added to a returned dictionary are lost.
      Return New System.Collections.Generic.Dictionary(Of String, String)
    End Get
    Set(ByVal Value As System.Collections.Generic.Dictionary(Of String, String))
      ' No Operation
    End Set
  End Property

  Private _recordNumber As Integer
  Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
    Get
      Return _recordNumber
    End Get
    Set(ByVal Value As Integer)
      _recordNumber = Value
    End Set
  End Property

  Private _isValid As Boolean
  Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
    Get
      ' Reset to True on each read, so with no ExternalValidator the record is valid; otherwise
      ' the result is what the validator's Validate returns for this instance.
      _isValid = True
      If Not _hasBeenValidated Then
        If Not _validator Is Nothing Then
          _isValid = _validator.Validate(Me)
        End If
      End If
      Return _isValid
    End Get
  End Property

  ''' <summary>
  ''' Created with the instance and not replaced anywhere here, so callers keep getting the same
  ''' list object.
  ''' </summary>
  Private _validationErrors As MxEventList = New MxEventList
  Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
    Get
      Return _validationErrors
    End Get
  End Property

  Private _validator As IValidator
  Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
    Get
      Return _validator
    End Get
    Set(ByVal value As IValidator)
      _validator = value
    End Set
  End Property

  ''' <summary>
  ''' Read by IsValid; while it is False, an assigned validator runs.
  ''' </summary>
  Private _hasBeenValidated As Boolean = False

#End Region
#Region " Persistent properties  "

#Region " CardNumber "
  Private _cardNumber As String
  Public Overridable Property CardNumber() As String
    Get
      Return _cardNumber
    End Get
    Set(ByVal Value As String)
      ' True when exactly one side is Nothing, or both are set and differ by case-sensitive
      ' String.Equals; assigning the current value, or Nothing over Nothing, changes nothing and
      ' raises no event.
      If (_cardNumber Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Value.Equals(_cardNumber) = False) OrElse (Value Is Nothing AndAlso _cardNumber IsNot Nothing) Then
        _cardNumber = Value
        ' Dropping the cache makes the next Items read rebuild it from the new value; without it
        ' Items would keep returning the old card number.
        _items = Nothing
        OnPropertyChanged("CardNumber")
      End If

    End Set
  End Property
#End Region

#Region " PINCode "
  Private _pINCode As String
  Public Overridable Property PINCode() As String
    Get
      Return _pINCode
    End Get
    Set(ByVal Value As String)
      If (_pINCode Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Value.Equals(_pINCode) = False) OrElse (Value Is Nothing AndAlso _pINCode IsNot Nothing) Then
        _pINCode = Value
        _items = Nothing
        OnPropertyChanged("PINCode")
      End If

    End Set
  End Property
#End Region

#Region " CurrencyCode "
  Private _currencyCode As String
  Public Overridable Property CurrencyCode() As String
    Get
      Return _currencyCode
    End Get
    Set(ByVal Value As String)
      If (_currencyCode Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Value.Equals(_currencyCode) = False) OrElse (Value Is Nothing AndAlso _currencyCode IsNot Nothing) Then
        _currencyCode = Value
        _items = Nothing
        OnPropertyChanged("CurrencyCode")
      End If

    End Set
  End Property
#End Region

#End Region
#Region " Constructors"
  ' Constructors
  Public Sub New()
  End Sub

  Public Sub New(ByVal cardNumber As String, ByVal pINCode As String, ByVal currencyCode As String)
    ' Writes the fields directly, so no change notifications are raised and Items is built on its
    ' first read.
    _cardNumber = cardNumber
    _pINCode = pINCode
    _currencyCode = currencyCode
  End Sub

  'Create a new object from an IDataReader
  Public Sub New(ByVal reader As IDataReader)
    ' Delegates with closeAfterRead True, so the caller's reader is closed once the three columns
    ' are read.
    Me.New(reader, True)
  End Sub

  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

#Region " CardNumber "
    ' A missing value leaves the field as Nothing here, whereas the IDictionary constructor falls
    ' back to String.Empty.
    _cardNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "CardNumber", Nothing)
#End Region
#Region " PINCode "
    _pINCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "PINCode", Nothing)
#End Region
#Region " CurrencyCode "
    _currencyCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "CurrencyCode", Nothing)
#End Region

    ' With False the reader stays open for the caller to keep using or close.
    If closeAfterRead Then reader.Close()

  End Sub

  'Create a new object from an IDictionary
  Public Sub New(ByVal dictionary As System.Collections.IDictionary)
#Region " CardNumber "
    _cardNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CardNumber", String.Empty)
#End Region
#Region " PINCode "
    _pINCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PINCode", String.Empty)
#End Region
#Region " CurrencyCode "
    _currencyCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CurrencyCode", String.Empty)
#End Region

  End Sub


  Public Sub New(ByVal source As RegularCardImport)
    ' Copies through the property setters, so each non-Nothing value counts as a change from the
    ' initial Nothing and calls OnPropertyChanged.
    CardNumber = source.CardNumber
    PINCode = source.PINCode
    CurrencyCode = source.CurrencyCode
  End Sub

#End Region

  Private _items As System.Collections.Generic.Dictionary(Of String, Object)

  <System.Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' Built lazily from the current fields; keys are the property names, in the order
      ' PropertyInformation lists them.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("CardNumber", _cardNumber)
        _items.Add("PINCode", _pINCode)
        _items.Add("CurrencyCode", _currencyCode)
      End If
      Return _items
    End Get
  End Property

  Private Shared _empty As RegularCardImport

  Public Shared ReadOnly Property [Empty]() As RegularCardImport
    Get
      ' Created on first access; every later read returns this same shared instance rather than a
      ' fresh copy.
      If _empty Is Nothing Then
        Dim emptyInstance As New RegularCardImport
        With emptyInstance
          .CardNumber = String.Empty
          .PINCode = String.Empty
          .CurrencyCode = String.Empty
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  ' All property names so they can be inspected for string lengths.
  Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
    Dim info As RENVATEC.Utilities.PropertyInfoCollection = New RENVATEC.Utilities.PropertyInfoCollection()
    With GetType(RegularCardImport)
      info.Add(.GetProperty("CardNumber"))
      info.Add(.GetProperty("PINCode"))
      info.Add(.GetProperty("CurrencyCode"))
    End With
    Return info
  End Function

  Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
    ' Returns the same collection as PropertyInformation, since the reader columns use the
    ' property names.
    Return PropertyInformation()
  End Function

End Class

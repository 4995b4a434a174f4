' Represents one loyalty voucher import record: a card number, scheme name, voucher value and
' dates, plus the customer and scheme IDs resolved for them. Instances come from a data reader, a
' dictionary, explicit values or a copy, and IsValid runs Validate lazily, caching the result and
' its error list. Each data setter ignores an unchanged value; otherwise it stores the value,
' drops the cached Items snapshot and calls OnPropertyChanged, and the PropertyChanged handler
' then clears the validation state so the next IsValid read checks again. Items and
' PropertyInformation list the same seven properties in the same order.
Imports System.Text
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

<Serializable()> Public Class LoyaltyVoucherImport : Inherits EntityBase : Implements IImportable

    ''' <summary>
    ''' Starts True and is changed only by the FieldCountCorrect setter; nothing in this class reads
    ''' it.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Appears in every validation message as "Import Record #n"; its setter raises no change
    ''' event, so messages already produced keep the number that was current when Validate ran.
    ''' </summary>
    Private _recordNumber As Integer

    ''' <summary>
    ''' Validate runs only the first time or after the PropertyChanged handler has cleared this
    ''' list, so the list holds the errors of a single run.
    ''' </summary>
    Private _validationErrors As New MxEventList()
    Private _validator As IValidator
    Private _isValid As Boolean
    Private _hasBeenValidated As Boolean = False

    ''' <summary>
    ''' Perform validation based on internally defined rules.
    ''' </summary>
    ''' <remarks>Generate a list of validation errors if validation fails. Also sets a flag to indicate that validation has occurred.</remarks>
    Private Sub Validate()
        _isValid = True

        ' The card check and the scheme check are independent, so one record can collect two
        ' errors, and within each check a missing name is reported instead of an unresolved ID.
        ' For example, CardNumber "" with LoyaltyScheme "Gold" and no LoyaltySchemeID gives
        ' "Missing CardNumber" and "Loyalty Scheme 'Gold' does not exist".
        If String.IsNullOrEmpty(CardNumber) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing CardNumber", _
                                                                                          Me.RecordNumber)))
        ElseIf Not CustomerInformationID.HasValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: CardNumber '{1}' does not exist", _
                                                                                          Me.RecordNumber, Me.CardNumber)))
        End If

        If String.IsNullOrEmpty(LoyaltyScheme) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Loyalty Scheme", _
                                                                                          Me.RecordNumber)))
        ElseIf Not LoyaltySchemeID.HasValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Loyalty Scheme '{1}' does not exist", _
                                                                                          Me.RecordNumber, Me.LoyaltyScheme)))
        End If

        ' The external validator runs only when the built-in checks passed, and its Boolean result
        ' replaces _isValid.
        If _isValid AndAlso Not _validator Is Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        ' Marks the result as cached, so IsValid skips Validate until the PropertyChanged handler
        ' clears this flag.
        _hasBeenValidated = True
    End Sub

    ''' <summary>
    ''' Indicates wheter an entity is valid or not.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>The validation will only execute on first attempt to read this property (or it has not yet been read and a property has changed). It will not occur within the property setters.</remarks>
    Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            ' Assigning ExternalValidator or RecordNumber does not reset the flag, so a validator
            ' set after the first read is not consulted until a data property changes.
            If Not _hasBeenValidated Then
                Validate()
            End If

            Return _isValid
        End Get
    End Property


    Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    ''' <summary>
    ''' A collection of validation errors.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            ' The PropertyChanged handler empties this list, so errors read before a data change
            ' are gone after it.
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Handles a PropertyChanged event of the base class
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Sets the _hasBeenValidated flag, so the next read of IsValid will 
    ''' force a re-validation.</remarks>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        ' In this class only the data setters call OnPropertyChanged; clearing here stops the
        ' error list and the cached result from describing values that have since changed.
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub

    ''' <summary>
    ''' Indicates that the number of fields in the record are correct.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    ''' <summary>
    ''' Get the entity ID
    ''' </summary>
    ''' <returns>The entity ID</returns>
    ''' <remarks>This is required by the IImportable interface.
    ''' All calls to this function return Nothing.
    ''' </remarks>
    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns an identifier for the import record.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>This identifier can be used to show which record caused an exception.</remarks>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            ' For CardNumber "1234" this yields "CardNumber: 1234 | "; a Nothing card number
            ' formats as an empty value.
            Dim idStr As New StringBuilder()
            idStr.Append(String.Format("CardNumber: {0} | ", Me.CardNumber))
            Return idStr.ToString()
        End Get
    End Property

    ''' <summary>
    ''' Indicates that the record has been imported
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    ''' <summary>
    ''' The record's line number in the file.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property


#Region " Fields "
    <XmlIgnore()> Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Each read returns a new empty dictionary and the setter discards its value, so the
            ' record keeps no translations; XmlIgnore keeps the property out of XML serialization.
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))

        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cardNumber As System.String
    Public Overridable Property CardNumber() As System.String
        Get
            Return _cardNumber
        End Get
        Set(ByVal value As System.String)
            ' Nothing to Nothing counts as unchanged, but Nothing to String.Empty, or the reverse,
            ' counts as a change and raises an event.
            If Me._cardNumber Is Nothing AndAlso _
               value Is Nothing Then
                Return
            End If

            ' String.Equals with a string argument compares ordinally and is case-sensitive, so
            ' changing "ab" to "AB" counts as a change.
            If Me._cardNumber IsNot Nothing AndAlso _
               value IsNot Nothing AndAlso _
               Me._cardNumber.Equals(value) Then
                Return
            End If

            Me._cardNumber = value
            ' Dropping the snapshot makes the next Items read rebuild it from the new field
            ' values.
            _items = Nothing
            OnPropertyChanged("CardNumber")

        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _loyaltyScheme As System.String
    Public Overridable Property LoyaltyScheme() As System.String
        Get
            Return _loyaltyScheme
        End Get
        Set(ByVal value As System.String)
            If Me._loyaltyScheme Is Nothing AndAlso _
               value Is Nothing Then
                Return
            End If

            If Me._loyaltyScheme IsNot Nothing AndAlso _
               value IsNot Nothing AndAlso _
               Me._loyaltyScheme.Equals(value) Then
                Return
            End If

            Me._loyaltyScheme = value
            _items = Nothing
            OnPropertyChanged("LoyaltyScheme")

        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _voucherValue As System.Decimal
    Public Overridable Property VoucherValue() As System.Decimal
        Get
            Return _voucherValue
        End Get
        Set(ByVal value As System.Decimal)
            ' For Decimal, Nothing is zero, so the first test skips 0 to 0 and the second skips
            ' any equal non-zero pair. Every unequal pair, such as 0 to 5 or 5 to 0, is stored and
            ' raises an event.
            If Me._voucherValue = Nothing AndAlso _
               value = Nothing Then
                Return
            End If

            If Not Me._voucherValue = Nothing AndAlso _
               value <> Nothing AndAlso _
               Me._voucherValue.Equals(value) Then
                Return
            End If

            Me._voucherValue = value
            _items = Nothing
            OnPropertyChanged("VoucherValue")

        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateIssued As System.DateTime
    Public Overridable Property DateIssued() As System.DateTime
        Get
            Return _dateIssued
        End Get
        Set(ByVal value As System.DateTime)
            ' For DateTime, Nothing is DateTime.MinValue, so together the two tests skip exactly
            ' the equal pairs, as in the Decimal setter.
            If Me._dateIssued = Nothing AndAlso _
               value = Nothing Then
                Return
            End If

            If Not Me._dateIssued = Nothing AndAlso _
               value <> Nothing AndAlso _
               Me._dateIssued.Equals(value) Then
                Return
            End If

            Me._dateIssued = value
            _items = Nothing
            OnPropertyChanged("DateIssued")

        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateExpires As System.DateTime
    Public Overridable Property DateExpires() As System.DateTime
        Get
            Return _dateExpires
        End Get
        Set(ByVal value As System.DateTime)
            If Me._dateExpires = Nothing AndAlso _
               value = Nothing Then
                Return
            End If

            If Not Me._dateExpires = Nothing AndAlso _
               value <> Nothing AndAlso _
               Me._dateExpires.Equals(value) Then
                Return
            End If

            Me._dateExpires = value
            _items = Nothing
            OnPropertyChanged("DateExpires")

        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerInformationID As System.Nullable(Of Long)
    Public Overridable Property CustomerInformationID() As System.Nullable(Of Long)
        Get
            Return _customerInformationID
        End Get
        Set(ByVal value As System.Nullable(Of Long))
            ' Treats Nothing and a value as different even when the value is 0: Nothing to 0 has
            ' differing HasValue and is stored, while 5 to 5 passes both tests and returns early.
            If Me._customerInformationID.HasValue = value.HasValue AndAlso _
                (Me._customerInformationID.GetValueOrDefault() = value.GetValueOrDefault()) Then
                Return
            End If

            Me._customerInformationID = value
            _items = Nothing
            OnPropertyChanged("CustomerInformationID")

        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _loyaltySchemeID As System.Nullable(Of Long)
    Public Overridable Property LoyaltySchemeID() As System.Nullable(Of Long)
        Get
            Return _loyaltySchemeID
        End Get
        Set(ByVal value As System.Nullable(Of Long))
            If Me._loyaltySchemeID.HasValue = value.HasValue AndAlso _
                (Me._loyaltySchemeID.GetValueOrDefault() = value.GetValueOrDefault()) Then
                Return
            End If

            Me._loyaltySchemeID = value
            _items = Nothing
            OnPropertyChanged("LoyaltySchemeID")

        End Set
    End Property

#End Region

    Public Sub New()
        ' Intentionally left blank
    End Sub

    Public Sub New(ByVal cardNumber As System.String _
    , ByVal loyaltyScheme As System.String _
    , ByVal voucherValue As System.Decimal _
    , ByVal dateIssued As System.DateTime _
    , ByVal dateExpires As System.DateTime _
    , ByVal customerInformationID As System.Nullable(Of Long) _
    , ByVal loyaltySchemeID As System.Nullable(Of Long))
        ' Assigns the fields directly, bypassing the setters, so construction raises no change
        ' event and Items is built on its first read.
        _cardNumber = cardNumber
        _loyaltyScheme = loyaltyScheme
        _voucherValue = voucherValue
        _dateIssued = dateIssued
        _dateExpires = dateExpires
        _customerInformationID = customerInformationID
        _loyaltySchemeID = loyaltySchemeID
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' This overload closes the reader after taking one record, so a caller reading several
        ' rows from one reader needs the two-argument form with False.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' The third argument is the fallback handed to the helper. Strings fall back to Nothing
        ' here but to String.Empty in the dictionary constructor, and Validate treats both as
        ' missing.
        _cardNumber = DataHelper.TryGetValueFromReader(Of System.String)(reader, "CardNumber", Nothing)
        _loyaltyScheme = DataHelper.TryGetValueFromReader(Of System.String)(reader, "LoyaltyScheme", Nothing)
        ' Decimal.MinValue and MxConstants.DATETIME_NULL serve as the unset markers for the value
        ' and the dates, matching the Empty instance.
        _voucherValue = DataHelper.TryGetValueFromReader(Of System.Decimal)(reader, "VoucherValue", Decimal.MinValue)
        _dateIssued = DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "DateIssued", MxConstants.DATETIME_NULL)
        _dateExpires = DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "DateExpires", MxConstants.DATETIME_NULL)
        _customerInformationID = DataHelper.TryGetValueFromReader(Of System.Nullable(Of Long))(reader, "CustomerInformationID", Nothing)
        _loyaltySchemeID = DataHelper.TryGetValueFromReader(Of System.Nullable(Of Long))(reader, "LoyaltySchemeID", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _cardNumber = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "CardNumber", String.Empty)
        _loyaltyScheme = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "LoyaltyScheme", String.Empty)
        _voucherValue = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "VoucherValue", Decimal.MinValue)
        _dateIssued = DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "DateIssued", MxConstants.DATETIME_NULL)
        _dateExpires = DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "DateExpires", MxConstants.DATETIME_NULL)
        _customerInformationID = DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of Long))(dictionary, "CustomerInformationID", Nothing)
        _loyaltySchemeID = DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of Long))(dictionary, "LoyaltySchemeID", Nothing)
    End Sub

    Public Sub New(ByVal source As LoyaltyVoucherImport)
        ' Unlike the other constructors, this one goes through the setters, so each copied value
        ' that differs from the defaults raises a change event. RecordNumber, the flags, the
        ' validator and the error list are not copied.
        CardNumber = source.CardNumber
        LoyaltyScheme = source.LoyaltyScheme
        VoucherValue = source.VoucherValue
        DateIssued = source.DateIssued
        DateExpires = source.DateExpires
        CustomerInformationID = source.CustomerInformationID
        LoyaltySchemeID = source.LoyaltySchemeID
    End Sub

    ''' <summary>
    ''' Cached snapshot. The property setters set it to Nothing so it is
    ''' rebuilt on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Keys equal the property names, so they line up with PropertyInformation; the values
            ' are taken from the fields at the moment of the rebuild.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("CardNumber", _cardNumber)
                _items.Add("LoyaltyScheme", _loyaltyScheme)
                _items.Add("VoucherValue", _voucherValue)
                _items.Add("DateIssued", _dateIssued)
                _items.Add("DateExpires", _dateExpires)
                _items.Add("CustomerInformationID", _customerInformationID)
                _items.Add("LoyaltySchemeID", _loyaltySchemeID)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As LoyaltyVoucherImport
    Public Shared ReadOnly Property Empty() As LoyaltyVoucherImport
        Get
            ' One instance is created on the first read and returned to every later caller, so
            ' changing its properties changes what Empty returns everywhere.
            If _empty Is Nothing Then
                _empty = New LoyaltyVoucherImport()
                With _empty
                    .CardNumber = String.Empty
                    .LoyaltyScheme = String.Empty
                    .VoucherValue = Decimal.MinValue
                    .DateIssued = MxConstants.DATETIME_NULL
                    .DateExpires = MxConstants.DATETIME_NULL
                    ' Assigning an empty Nullable to a fresh instance matches the current value,
                    ' so these two setters return early without raising an event.
                    .CustomerInformationID = New Nullable(Of Long)
                    .LoyaltySchemeID = New Nullable(Of Long)
                End With
            End If
            Return _empty
        End Get
    End Property


    ''' <summary>
    ''' Shadows rather than overrides the base member, so which list a caller gets depends on the
    ''' type named in the call; the seven entries follow the order used in Items.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection()
        Dim thisType As Type = GetType(LoyaltyVoucherImport)
        pic.Add(thisType.GetProperty("CardNumber"))
        pic.Add(thisType.GetProperty("LoyaltyScheme"))
        pic.Add(thisType.GetProperty("VoucherValue"))
        pic.Add(thisType.GetProperty("DateIssued"))
        pic.Add(thisType.GetProperty("DateExpires"))
        pic.Add(thisType.GetProperty("CustomerInformationID"))
        pic.Add(thisType.GetProperty("LoyaltySchemeID"))

        Return pic
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns the same seven-property list as PropertyInformation, as a new collection on each
        ' call.
        Return PropertyInformation()
    End Function
End Class

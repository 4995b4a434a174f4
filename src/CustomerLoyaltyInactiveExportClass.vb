' Holds one row of a loyalty export: card, scheme level, customer details, last transaction time,
' a quantity balance, voucher counts and an Obletia_ID. A row can be filled from a data reader
' row, a dictionary, explicit values or another instance. Each property setter compares the old
' and new values, and only on a real change does it store the value, drop the cached Items
' dictionary and call OnPropertyChanged, so Items is rebuilt from the fields the next time it is
' read. PropertyInformation names the same thirteen properties in the same order as Items. The
' list class uses it to expose a collection of these rows as a data reader, and it also loads many
' rows from one reader and copies itself item by item through the copy constructor.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports System

<Serializable()> _
Public Class CustomerLoyaltyInactiveExportClass
    Inherits EntityBase

#Region " Declarations "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cardNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _schemeLevelName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastTransaction As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateJoined As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _gender As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerZip As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerEmail As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _quantityBalance As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _voucherRedeemed As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vouchersExpired As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vouchersOutstanding As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _obletia_ID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As CustomerLoyaltyInactiveExportClass
    ''' <summary>
    ''' Lazily built name-to-value snapshot behind Items; every setter sets it to Nothing on a real
    ''' change so the next read rebuilds it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region " Constructors "
    Public Sub New()
        ' empty constructor
    End Sub

    ''' <summary>
    ''' Assigns the fields directly and bypasses the setters, so no OnPropertyChanged call is made
    ''' and _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal cardNumber As String, ByVal schemeLevelName As String, ByVal customerName As String, ByVal lastTransaction As Date, ByVal dateJoined As String, ByVal gender As String, ByVal customerZip As String, ByVal customerEmail As String, ByVal quantityBalance As Double, ByVal voucherRedeemed As Double, ByVal vouchersExpired As Double, ByVal vouchersOutstanding As Double, ByVal obletia_ID As Long)

        _cardNumber = cardNumber
        _schemeLevelName = schemeLevelName
        _customerName = customerName
        _lastTransaction = lastTransaction
        _dateJoined = dateJoined
        _gender = gender
        _customerZip = customerZip
        _customerEmail = customerEmail
        _quantityBalance = quantityBalance
        _voucherRedeemed = voucherRedeemed
        _vouchersExpired = vouchersExpired
        _vouchersOutstanding = vouchersOutstanding
        _obletia_ID = obletia_ID
    End Sub

    ''' <summary>
    ''' Closes the reader after taking the current row, so it suits only a single-row result; the
    ''' list class passes False instead.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is currently on and never calls Read itself, so the caller
    ''' must already have advanced it. Each column is looked up by the same name that keys Items,
    ''' and the third argument for each one is the value Empty assigns to that property (Nothing,
    ''' MxConstants.DATETIME_NULL or 0). The fields are set directly, so no change notification is
    ''' raised.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _cardNumber = DataHelper.TryGetValueFromReader(Of System.String)(reader, "CardNumber", Nothing)
        _schemeLevelName = DataHelper.TryGetValueFromReader(Of System.String)(reader, "SchemeLevelName", Nothing)
        _customerName = DataHelper.TryGetValueFromReader(Of System.String)(reader, "CustomerName", Nothing)
        _lastTransaction = DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "LastTransaction", MxConstants.DATETIME_NULL)
        _dateJoined = DataHelper.TryGetValueFromReader(Of System.String)(reader, "DateJoined", Nothing)
        _gender = DataHelper.TryGetValueFromReader(Of System.String)(reader, "Gender", Nothing)
        _customerZip = DataHelper.TryGetValueFromReader(Of System.String)(reader, "CustomerZip", Nothing)
        _customerEmail = DataHelper.TryGetValueFromReader(Of System.String)(reader, "CustomerEmail", Nothing)
        _quantityBalance = DataHelper.TryGetValueFromReader(Of System.Double)(reader, "QuantityBalance", 0)
        _voucherRedeemed = DataHelper.TryGetValueFromReader(Of System.Double)(reader, "VoucherRedeemed", 0)
        _vouchersExpired = DataHelper.TryGetValueFromReader(Of System.Double)(reader, "VouchersExpired", 0)
        _vouchersOutstanding = DataHelper.TryGetValueFromReader(Of System.Double)(reader, "VouchersOutstanding", 0)
        _obletia_ID = DataHelper.TryGetValueFromReader(Of System.Int64)(reader, "Obletia_ID", 0)
        ' When closeAfterRead is False, the reader stays open and the caller remains responsible
        ' for it.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same keys and third arguments as the reader constructor; the dictionary is only
    ''' read.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _cardNumber = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "CardNumber", Nothing)
        _schemeLevelName = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "SchemeLevelName", Nothing)
        _customerName = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "CustomerName", Nothing)
        _lastTransaction = DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "LastTransaction", MxConstants.DATETIME_NULL)
        _dateJoined = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "DateJoined", Nothing)
        _gender = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "Gender", Nothing)
        _customerZip = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "CustomerZip", Nothing)
        _customerEmail = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "CustomerEmail", Nothing)
        _quantityBalance = DataHelper.TryGetValueFromDictionary(Of System.Double)(dictionary, "QuantityBalance", 0)
        _voucherRedeemed = DataHelper.TryGetValueFromDictionary(Of System.Double)(dictionary, "VoucherRedeemed", 0)
        _vouchersExpired = DataHelper.TryGetValueFromDictionary(Of System.Double)(dictionary, "VouchersExpired", 0)
        _vouchersOutstanding = DataHelper.TryGetValueFromDictionary(Of System.Double)(dictionary, "VouchersOutstanding", 0)
        _obletia_ID = DataHelper.TryGetValueFromDictionary(Of System.Int64)(dictionary, "Obletia_ID", 0)
    End Sub

    ''' <summary>
    ''' Goes through the property setters rather than the fields, so each value that differs from a
    ''' fresh instance's default raises OnPropertyChanged on the new object. Strings are shared by
    ''' reference, which is harmless because strings are immutable. A Nothing source throws a
    ''' NullReferenceException on the first assignment.
    ''' </summary>
    Public Sub New(ByVal source As CustomerLoyaltyInactiveExportClass)
        CardNumber = source.CardNumber
        SchemeLevelName = source.SchemeLevelName
        CustomerName = source.CustomerName
        LastTransaction = source.LastTransaction
        DateJoined = source.DateJoined
        Gender = source.Gender
        CustomerZip = source.CustomerZip
        CustomerEmail = source.CustomerEmail
        QuantityBalance = source.QuantityBalance
        VoucherRedeemed = source.VoucherRedeemed
        VouchersExpired = source.VouchersExpired
        VouchersOutstanding = source.VouchersOutstanding
        Obletia_ID = source.Obletia_ID
    End Sub
#End Region

#Region " Properties "
    Public Overridable Property CardNumber() As String
        Get
            Return _cardNumber
        End Get
        Set(ByVal value As String)
            ' The condition is true when exactly one side is Nothing, or when both are set and
            ' differ by String.Equals, which is ordinal and case-sensitive. For example, "ab12" to
            ' "AB12" counts as a change, but Nothing to Nothing does not. Because AndAlso binds
            ' tighter than OrElse, Equals is reached only when both sides are non-null.
            If _cardNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _cardNumber.Equals(value) OrElse value Is Nothing AndAlso _cardNumber IsNot Nothing) Then
                _cardNumber = value
                ' The cache is cleared before notifying, so any handler that reads Items sees the
                ' new value.
                _items = Nothing
                OnPropertyChanged("CardNumber")
            End If
        End Set
    End Property

    Public Overridable Property SchemeLevelName() As String
        Get
            Return _schemeLevelName
        End Get
        Set(ByVal value As String)
            If _schemeLevelName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _schemeLevelName.Equals(value) OrElse value Is Nothing AndAlso _schemeLevelName IsNot Nothing) Then
                _schemeLevelName = value
                _items = Nothing
                OnPropertyChanged("SchemeLevelName")
            End If
        End Set
    End Property

    Public Overridable Property CustomerName() As String
        Get
            Return _customerName
        End Get
        Set(ByVal value As String)
            If _customerName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customerName.Equals(value) OrElse value Is Nothing AndAlso _customerName IsNot Nothing) Then
                _customerName = value
                _items = Nothing
                OnPropertyChanged("CustomerName")
            End If
        End Set
    End Property

    Public Overridable Property LastTransaction() As DateTime
        Get
            Return _lastTransaction
        End Get
        Set(ByVal value As DateTime)
            ' Boxing a DateTime with CObj never yields Nothing, so only the Not Equals clause
            ' decides. DateTime.Equals compares ticks only, so two values that differ only in Kind
            ' count as no change.
            If CObj(_lastTransaction) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _lastTransaction.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_lastTransaction) IsNot Nothing) Then
                _lastTransaction = value
                _items = Nothing
                OnPropertyChanged("LastTransaction")
            End If
        End Set
    End Property

    Public Overridable Property DateJoined() As String
        Get
            Return _dateJoined
        End Get
        Set(ByVal value As String)
            If _dateJoined Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _dateJoined.Equals(value) OrElse value Is Nothing AndAlso _dateJoined IsNot Nothing) Then
                _dateJoined = value
                _items = Nothing
                OnPropertyChanged("DateJoined")
            End If
        End Set
    End Property

    Public Overridable Property Gender() As String
        Get
            Return _gender
        End Get
        Set(ByVal value As String)
            If _gender Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _gender.Equals(value) OrElse value Is Nothing AndAlso _gender IsNot Nothing) Then
                _gender = value
                _items = Nothing
                OnPropertyChanged("Gender")
            End If
        End Set
    End Property

    Public Overridable Property CustomerZip() As String
        Get
            Return _customerZip
        End Get
        Set(ByVal value As String)
            If _customerZip Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customerZip.Equals(value) OrElse value Is Nothing AndAlso _customerZip IsNot Nothing) Then
                _customerZip = value
                _items = Nothing
                OnPropertyChanged("CustomerZip")
            End If
        End Set
    End Property

    Public Overridable Property CustomerEmail() As String
        Get
            Return _customerEmail
        End Get
        Set(ByVal value As String)
            If _customerEmail Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customerEmail.Equals(value) OrElse value Is Nothing AndAlso _customerEmail IsNot Nothing) Then
                _customerEmail = value
                _items = Nothing
                OnPropertyChanged("CustomerEmail")
            End If
        End Set
    End Property

    Public Overridable Property QuantityBalance() As Double
        Get
            Return _quantityBalance
        End Get
        Set(ByVal value As Double)
            ' As with LastTransaction, only Double.Equals decides here. Double.Equals treats NaN
            ' as equal to NaN, so assigning NaN twice notifies once, and 0.0 and -0.0 compare
            ' equal, so switching between them notifies not at all.
            If CObj(_quantityBalance) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _quantityBalance.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_quantityBalance) IsNot Nothing) Then
                _quantityBalance = value
                _items = Nothing
                OnPropertyChanged("QuantityBalance")
            End If
        End Set
    End Property

    Public Overridable Property VoucherRedeemed() As Double
        Get
            Return _voucherRedeemed
        End Get
        Set(ByVal value As Double)
            If CObj(_voucherRedeemed) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _voucherRedeemed.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_voucherRedeemed) IsNot Nothing) Then
                _voucherRedeemed = value
                _items = Nothing
                OnPropertyChanged("VoucherRedeemed")
            End If
        End Set
    End Property

    Public Overridable Property VouchersExpired() As Double
        Get
            Return _vouchersExpired
        End Get
        Set(ByVal value As Double)
            If CObj(_vouchersExpired) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _vouchersExpired.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_vouchersExpired) IsNot Nothing) Then
                _vouchersExpired = value
                _items = Nothing
                OnPropertyChanged("VouchersExpired")
            End If
        End Set
    End Property

    Public Overridable Property VouchersOutstanding() As Double
        Get
            Return _vouchersOutstanding
        End Get
        Set(ByVal value As Double)
            If CObj(_vouchersOutstanding) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _vouchersOutstanding.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_vouchersOutstanding) IsNot Nothing) Then
                _vouchersOutstanding = value
                _items = Nothing
                OnPropertyChanged("VouchersOutstanding")
            End If
        End Set
    End Property

    Public Overridable Property Obletia_ID() As Long
        Get
            Return _obletia_ID
        End Get
        Set(ByVal value As Long)
            ' Same boxed comparison for a Long: a notification is raised only when the number
            ' actually differs.
            If CObj(_obletia_ID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _obletia_ID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_obletia_ID) IsNot Nothing) Then
                _obletia_ID = value
                _items = Nothing
                OnPropertyChanged("Obletia_ID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps this derived view out of XML serialization, since it only mirrors properties
    ''' that are already written.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built only when missing, and the cached instance itself is
            ' returned, so entries a caller edits stay until the next property change discards the
            ' cache. Values are boxed copies taken at build time, and they stay current only
            ' because every changing setter clears the cache.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("CardNumber", _cardNumber)
                _items.Add("SchemeLevelName", _schemeLevelName)
                _items.Add("CustomerName", _customerName)
                _items.Add("LastTransaction", _lastTransaction)
                _items.Add("DateJoined", _dateJoined)
                _items.Add("Gender", _gender)
                _items.Add("CustomerZip", _customerZip)
                _items.Add("CustomerEmail", _customerEmail)
                _items.Add("QuantityBalance", _quantityBalance)
                _items.Add("VoucherRedeemed", _voucherRedeemed)
                _items.Add("VouchersExpired", _vouchersExpired)
                _items.Add("VouchersOutstanding", _vouchersOutstanding)
                _items.Add("Obletia_ID", _obletia_ID)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Returns one shared instance, built on first access and kept in _empty. Its setters are
    ''' public, so changing a property on it changes what every later caller of Empty receives.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As CustomerLoyaltyInactiveExportClass
        Get
            If Not _empty Is Nothing Then Return _empty
            ' A fresh instance already holds Nothing and zeros, so most of the assignments below
            ' fall through the setters' equality checks unchanged. Only LastTransaction can
            ' differ, and only if DATETIME_NULL is not DateTime's default.
            Dim emptyInstance As New CustomerLoyaltyInactiveExportClass
            With emptyInstance
                .CardNumber = Nothing
                .SchemeLevelName = Nothing
                .CustomerName = Nothing
                .LastTransaction = MxConstants.DATETIME_NULL
                .DateJoined = Nothing
                .Gender = Nothing
                .CustomerZip = Nothing
                .CustomerEmail = Nothing
                .QuantityBalance = 0
                .VoucherRedeemed = 0
                .VouchersExpired = 0
                .VouchersOutstanding = 0
                .Obletia_ID = 0
            End With
            _empty = emptyInstance
            Return _empty
        End Get
    End Property
#End Region

#Region " Property Information Member "
    ''' <summary>
    ''' Reflects over the type on every call and returns a new collection holding the thirteen
    ''' properties in the same order as Items. Type.GetProperty returns Nothing for a name that no
    ''' longer exists, so renaming a property means updating its string here as well.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfo As New PropertyInfoCollection
        With GetType(CustomerLoyaltyInactiveExportClass)
            propertyInfo.Add(.GetProperty("CardNumber"))
            propertyInfo.Add(.GetProperty("SchemeLevelName"))
            propertyInfo.Add(.GetProperty("CustomerName"))
            propertyInfo.Add(.GetProperty("LastTransaction"))
            propertyInfo.Add(.GetProperty("DateJoined"))
            propertyInfo.Add(.GetProperty("Gender"))
            propertyInfo.Add(.GetProperty("CustomerZip"))
            propertyInfo.Add(.GetProperty("CustomerEmail"))
            propertyInfo.Add(.GetProperty("QuantityBalance"))
            propertyInfo.Add(.GetProperty("VoucherRedeemed"))
            propertyInfo.Add(.GetProperty("VouchersExpired"))
            propertyInfo.Add(.GetProperty("VouchersOutstanding"))
            propertyInfo.Add(.GetProperty("Obletia_ID"))
        End With
        Return propertyInfo
    End Function

    ''' <summary>
    ''' The list's CreateReader uses this to decide which properties the produced reader exposes,
    ''' and in what order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

End Class

''' <summary>
''' Typed list of export rows. It can be loaded from a reader, handed out as a base-typed list or as
''' a data reader, and duplicated item by item.
''' </summary>
<Serializable()> _
Public Class CustomerLoyaltyInactiveExportClassList
    Inherits List(Of CustomerLoyaltyInactiveExportClass)

    Public Sub New()
        ' empty constructor
    End Sub


    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Calls Read until it returns False and builds one item per row. It passes False so the item
    ''' constructor never closes the reader in the middle of the loop. An empty result gives an
    ''' empty list. The Finally block closes the reader only when closeAfterRead is True and the
    ''' reader is still open, and it does so even if a row throws.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read
                MyBase.Add(New CustomerLoyaltyInactiveExportClass(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
        ' ToArray and the List constructor copy references, so the new list holds the same
        ' objects, not clones.
        Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of CustomerLoyaltyInactiveExportClass)
        ' The reader walks this list using ReaderPropertyInformation, so it exposes the same
        ' thirteen properties in that order.
        Return New MxBusinessObjectDataReader(Of CustomerLoyaltyInactiveExportClass)(Me, CustomerLoyaltyInactiveExportClass.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each item is rebuilt through the copy constructor, so edits to the copy's items do not reach
    ''' the originals.
    ''' </summary>
    Public Function Copy() As CustomerLoyaltyInactiveExportClassList
        Dim newList As New CustomerLoyaltyInactiveExportClassList
        For Each instance As CustomerLoyaltyInactiveExportClass In Me
            newList.Add(New CustomerLoyaltyInactiveExportClass(instance))
        Next
        Return newList
    End Function
End Class

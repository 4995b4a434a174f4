' Holds one customer loyalty export row as a flat set of fields, filled from the current row of an
' IDataReader, from a dictionary keyed by the same names, from another instance, or from a full
' argument list. Every property setter compares the incoming value with the stored one. Only on a
' real change does it discard the cached Items dictionary and call OnPropertyChanged with the
' property's name. Items then rebuilds that dictionary lazily from the fields, so a read after any
' change sees current values. The string names used in the constructors, Items, Empty and
' PropertyInformation must all match the property names exactly.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Security.Permissions
Imports System.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' The CustomerLoyaltyAllInformationExportClass class.
''' </summary>
<Serializable()> _
Public Class CustomerLoyaltyAllInformationExportClass
    Inherits EntityBase

#Region " Class Member Declarations "
    ''' <summary>
    ''' The backing fields are hidden from the debugger's variable view, so the public properties
    ''' are what a debugger shows. Every field is written either directly by the constructors or
    ''' through the matching property setter.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cardNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerSalutation As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerFirstName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerLastName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _gender As String
    ''' <summary>
    ''' Stays 0 until assigned, because Double is a value type. The property setter can therefore
    ''' never see a Nothing here.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _currentPoints As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerStatus As String
    ''' <summary>
    ''' Starts at the default Date. The reader and dictionary constructors fall back to
    ''' MxConstants.DATETIME_NULL instead, so an instance built from data and one built with New()
    ''' can hold different "no date" values.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateJoined As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customeraddress1 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customeraddress2 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customeraddress3 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerCity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerState As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerZip As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerEmail As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerPhone As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerWorkPhone As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerCell As String
    ''' <summary>
    ''' Unlike the other two dates, Birthday falls back to DateTime.MinValue in the reader,
    ''' dictionary and Empty paths. Code that tests for a missing birthday must compare against
    ''' MinValue, not DATETIME_NULL.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _birthday As Date
    ''' <summary>
    ''' The explicit 0.0 equals the Double default, so these three voucher fields start at the same
    ''' value as CurrentPoints.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _voucherRedeemed As Double = 0.0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vouchersOutstanding As Double = 0.0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vouchersExpired As Double = 0.0
    ''' <summary>
    ''' Uses the same DATETIME_NULL fallback as DateJoined when loaded from a reader or a
    ''' dictionary.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _soonestVoucherExpiry As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _signUpStoreName As String
    ''' <summary>
    ''' A Long, so it defaults to 0, and assigning Nothing through the property also stores 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _obletia_ID As Long
    ''' <summary>
    ''' Lazily built name-to-value snapshot returned by Items. Nothing means it must be rebuilt, and
    ''' every setter resets it to Nothing after a real change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region " Public Properties "
    ''' <summary>
    ''' Gets or sets the CardNumber.
    ''' </summary>
    Public Overridable Property CardNumber() As String
        Get
            ' The getters read the fields directly and never touch the Items cache, so they are
            ' always current.
            Return _cardNumber
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so the test has three cases: Nothing to a value,
            ' a value to a different value, or a value to Nothing. The middle case runs only when
            ' the first is false, so the field is non-null whenever Equals is called on it. For
            ' example, "123" to "123" is skipped, while Nothing to "123" is applied.
            If _cardNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _cardNumber.Equals(value)) OrElse (value Is Nothing AndAlso _cardNumber IsNot Nothing) Then
                _cardNumber = value

                ' The cache is dropped before OnPropertyChanged, so a handler that reads Items
                ' sees the new value.
                ' Dropping the cache only after a real change keeps Items in step with the fields
                ' without rebuilding on no-op assignments.
                _items = Nothing
                OnPropertyChanged("CardNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the CustomerSalutation.
    ''' </summary>
    Public Overridable Property CustomerSalutation() As String
        Get
            Return _customerSalutation
        End Get
        Set(ByVal value As String)
            ' String.Equals is an ordinal, case-sensitive comparison, so changing "Mr" to "MR"
            ' counts as a change and raises the notification. Changing Nothing to an empty string
            ' also counts as a change.
            If _customerSalutation Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customerSalutation.Equals(value)) OrElse (value Is Nothing AndAlso _customerSalutation IsNot Nothing) Then
                _customerSalutation = value

                _items = Nothing
                OnPropertyChanged("CustomerSalutation")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the CustomerFirstName.
    ''' </summary>
    Public Overridable Property CustomerFirstName() As String
        Get
            Return _customerFirstName
        End Get
        Set(ByVal value As String)
            ' Same three-case null-safe comparison as CardNumber. Assigning the same string again
            ' leaves both the cache and the listeners untouched.
            If _customerFirstName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customerFirstName.Equals(value)) OrElse (value Is Nothing AndAlso _customerFirstName IsNot Nothing) Then
                _customerFirstName = value

                _items = Nothing
                OnPropertyChanged("CustomerFirstName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the CustomerLastName.
    ''' </summary>
    Public Overridable Property CustomerLastName() As String
        Get
            Return _customerLastName
        End Get
        Set(ByVal value As String)
            If _customerLastName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customerLastName.Equals(value)) OrElse (value Is Nothing AndAlso _customerLastName IsNot Nothing) Then
                _customerLastName = value

                _items = Nothing
                OnPropertyChanged("CustomerLastName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Gender.
    ''' </summary>
    Public Overridable Property Gender() As String
        Get
            Return _gender
        End Get
        Set(ByVal value As String)
            If _gender Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _gender.Equals(value)) OrElse (value Is Nothing AndAlso _gender IsNot Nothing) Then
                _gender = value

                _items = Nothing
                OnPropertyChanged("Gender")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the CurrentPoints.
    ''' </summary>
    Public Overridable Property CurrentPoints() As Double
        Get
            Return _currentPoints
        End Get
        Set(ByVal value As Double)
            ' For a Double, CObj boxes the value into a new object, which is never Nothing. The
            ' whole condition therefore reduces to Not _currentPoints.Equals(value). Double.Equals
            ' treats NaN as equal to NaN, so assigning NaN twice triggers only one notification.
            If CObj(_currentPoints) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _currentPoints.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_currentPoints) IsNot Nothing) Then
                _currentPoints = value

                _items = Nothing
                OnPropertyChanged("CurrentPoints")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the CustomerStatus.
    ''' </summary>
    Public Overridable Property CustomerStatus() As String
        Get
            Return _customerStatus
        End Get
        Set(ByVal value As String)
            If _customerStatus Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customerStatus.Equals(value)) OrElse (value Is Nothing AndAlso _customerStatus IsNot Nothing) Then
                _customerStatus = value

                _items = Nothing
                OnPropertyChanged("CustomerStatus")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the DateJoined.
    ''' </summary>
    Public Overridable Property DateJoined() As Date
        Get
            Return _dateJoined
        End Get
        Set(ByVal value As Date)
            ' DateTime.Equals compares ticks only. A value that differs only in Kind, for example
            ' the same instant marked Local versus Utc, is treated as unchanged and raises no
            ' notification.
            If CObj(_dateJoined) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _dateJoined.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dateJoined) IsNot Nothing) Then
                _dateJoined = value

                _items = Nothing
                OnPropertyChanged("DateJoined")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Customeraddress1.
    ''' </summary>
    Public Overridable Property Customeraddress1() As String
        Get
            Return _customeraddress1
        End Get
        Set(ByVal value As String)
            ' The three address lines are independent fields. Each has its own change notification
            ' and each clears the shared Items cache on its own.
            If _customeraddress1 Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customeraddress1.Equals(value)) OrElse (value Is Nothing AndAlso _customeraddress1 IsNot Nothing) Then
                _customeraddress1 = value

                _items = Nothing
                OnPropertyChanged("Customeraddress1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Customeraddress2.
    ''' </summary>
    Public Overridable Property Customeraddress2() As String
        Get
            Return _customeraddress2
        End Get
        Set(ByVal value As String)
            If _customeraddress2 Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customeraddress2.Equals(value)) OrElse (value Is Nothing AndAlso _customeraddress2 IsNot Nothing) Then
                _customeraddress2 = value

                _items = Nothing
                OnPropertyChanged("Customeraddress2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Customeraddress3.
    ''' </summary>
    Public Overridable Property Customeraddress3() As String
        Get
            Return _customeraddress3
        End Get
        Set(ByVal value As String)
            If _customeraddress3 Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customeraddress3.Equals(value)) OrElse (value Is Nothing AndAlso _customeraddress3 IsNot Nothing) Then
                _customeraddress3 = value

                _items = Nothing
                OnPropertyChanged("Customeraddress3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the CustomerCity.
    ''' </summary>
    Public Overridable Property CustomerCity() As String
        Get
            Return _customerCity
        End Get
        Set(ByVal value As String)
            If _customerCity Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customerCity.Equals(value)) OrElse (value Is Nothing AndAlso _customerCity IsNot Nothing) Then
                _customerCity = value

                _items = Nothing
                OnPropertyChanged("CustomerCity")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the CustomerState.
    ''' </summary>
    Public Overridable Property CustomerState() As String
        Get
            Return _customerState
        End Get
        Set(ByVal value As String)
            If _customerState Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customerState.Equals(value)) OrElse (value Is Nothing AndAlso _customerState IsNot Nothing) Then
                _customerState = value

                _items = Nothing
                OnPropertyChanged("CustomerState")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the CustomerZip.
    ''' </summary>
    Public Overridable Property CustomerZip() As String
        Get
            Return _customerZip
        End Get
        Set(ByVal value As String)
            If _customerZip Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customerZip.Equals(value)) OrElse (value Is Nothing AndAlso _customerZip IsNot Nothing) Then
                _customerZip = value

                _items = Nothing
                OnPropertyChanged("CustomerZip")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the CustomerEmail.
    ''' </summary>
    Public Overridable Property CustomerEmail() As String
        Get
            Return _customerEmail
        End Get
        Set(ByVal value As String)
            If _customerEmail Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customerEmail.Equals(value)) OrElse (value Is Nothing AndAlso _customerEmail IsNot Nothing) Then
                _customerEmail = value

                _items = Nothing
                OnPropertyChanged("CustomerEmail")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the CustomerPhone.
    ''' </summary>
    Public Overridable Property CustomerPhone() As String
        Get
            Return _customerPhone
        End Get
        Set(ByVal value As String)
            If _customerPhone Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customerPhone.Equals(value)) OrElse (value Is Nothing AndAlso _customerPhone IsNot Nothing) Then
                _customerPhone = value

                _items = Nothing
                OnPropertyChanged("CustomerPhone")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the CustomerWorkPhone.
    ''' </summary>
    Public Overridable Property CustomerWorkPhone() As String
        Get
            Return _customerWorkPhone
        End Get
        Set(ByVal value As String)
            If _customerWorkPhone Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customerWorkPhone.Equals(value)) OrElse (value Is Nothing AndAlso _customerWorkPhone IsNot Nothing) Then
                _customerWorkPhone = value

                _items = Nothing
                OnPropertyChanged("CustomerWorkPhone")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the CustomerCell.
    ''' </summary>
    Public Overridable Property CustomerCell() As String
        Get
            Return _customerCell
        End Get
        Set(ByVal value As String)
            If _customerCell Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _customerCell.Equals(value)) OrElse (value Is Nothing AndAlso _customerCell IsNot Nothing) Then
                _customerCell = value

                _items = Nothing
                OnPropertyChanged("CustomerCell")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Birthday.
    ''' </summary>
    Public Overridable Property Birthday() As Date
        Get
            Return _birthday
        End Get
        Set(ByVal value As Date)
            ' The default Date value equals DateTime.MinValue. Assigning MinValue to a fresh
            ' instance is therefore a no-op and raises no notification.
            If CObj(_birthday) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _birthday.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_birthday) IsNot Nothing) Then
                _birthday = value

                _items = Nothing
                OnPropertyChanged("Birthday")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the VoucherRedeemed.
    ''' </summary>
    Public Overridable Property VoucherRedeemed() As Double
        Get
            Return _voucherRedeemed
        End Get
        Set(ByVal value As Double)
            ' Like the other Double setters, this one effectively compares with Equals only.
            ' Setting 5.0 over 5.0 does nothing, while setting 5.0 over 0 clears the cache and
            ' notifies.
            If CObj(_voucherRedeemed) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _voucherRedeemed.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_voucherRedeemed) IsNot Nothing) Then
                _voucherRedeemed = value

                _items = Nothing
                OnPropertyChanged("VoucherRedeemed")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the VouchersOutstanding.
    ''' </summary>
    Public Overridable Property VouchersOutstanding() As Double
        Get
            Return _vouchersOutstanding
        End Get
        Set(ByVal value As Double)
            If CObj(_vouchersOutstanding) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _vouchersOutstanding.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vouchersOutstanding) IsNot Nothing) Then
                _vouchersOutstanding = value

                _items = Nothing
                OnPropertyChanged("VouchersOutstanding")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the VouchersExpired.
    ''' </summary>
    Public Overridable Property VouchersExpired() As Double
        Get
            Return _vouchersExpired
        End Get
        Set(ByVal value As Double)
            If CObj(_vouchersExpired) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _vouchersExpired.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vouchersExpired) IsNot Nothing) Then
                _vouchersExpired = value

                _items = Nothing
                OnPropertyChanged("VouchersExpired")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the SoonestVoucherExpiry.
    ''' </summary>
    Public Overridable Property SoonestVoucherExpiry() As Date
        Get
            Return _soonestVoucherExpiry
        End Get
        Set(ByVal value As Date)
            If CObj(_soonestVoucherExpiry) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _soonestVoucherExpiry.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_soonestVoucherExpiry) IsNot Nothing) Then
                _soonestVoucherExpiry = value

                _items = Nothing
                OnPropertyChanged("SoonestVoucherExpiry")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the SignUpStoreName.
    ''' </summary>
    Public Overridable Property SignUpStoreName() As String
        Get
            Return _signUpStoreName
        End Get
        Set(ByVal value As String)
            If _signUpStoreName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _signUpStoreName.Equals(value)) OrElse (value Is Nothing AndAlso _signUpStoreName IsNot Nothing) Then
                _signUpStoreName = value

                _items = Nothing
                OnPropertyChanged("SignUpStoreName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Obletia_ID.
    ''' </summary>
    Public Overridable Property Obletia_ID() As Long
        Get
            Return _obletia_ID
        End Get
        Set(ByVal value As Long)
            ' Long.Equals is a plain numeric comparison. Assigning Nothing stores 0, so it changes
            ' the field only when the field was not already 0.
            If CObj(_obletia_ID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _obletia_ID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_obletia_ID) IsNot Nothing) Then
                _obletia_ID = value

                _items = Nothing
                OnPropertyChanged("Obletia_ID")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Leaves every field at its type default: strings Nothing, numbers 0, dates the default Date.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub 'New

    ''' <summary>
    ''' Assigns the fields directly rather than through the properties. No OnPropertyChanged calls
    ''' happen here, and _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal cardNumber As String, ByVal customerSalutation As String, ByVal customerFirstName As String, ByVal customerLastName As String, ByVal gender As String, ByVal currentPoints As Double, ByVal customerStatus As String, ByVal dateJoined As Date, ByVal customeraddress1 As String, ByVal customeraddress2 As String, ByVal customeraddress3 As String, ByVal customerCity As String, ByVal customerState As String, ByVal customerZip As String, ByVal customerEmail As String, ByVal customerPhone As String, ByVal customerWorkPhone As String, ByVal customerCell As String, ByVal birthday As Date, ByVal voucherRedeemed As Double, ByVal vouchersOutstanding As Double, ByVal vouchersExpired As Double, ByVal soonestVoucherExpiry As Date, ByVal signUpStoreName As String, ByVal obletia_ID As Long)
        MyBase.New()
        _cardNumber = cardNumber
        _customerSalutation = customerSalutation
        _customerFirstName = customerFirstName
        _customerLastName = customerLastName
        _gender = gender
        _currentPoints = currentPoints
        _customerStatus = customerStatus
        _dateJoined = dateJoined
        _customeraddress1 = customeraddress1
        _customeraddress2 = customeraddress2
        _customeraddress3 = customeraddress3
        _customerCity = customerCity
        _customerState = customerState
        _customerZip = customerZip
        _customerEmail = customerEmail
        _customerPhone = customerPhone
        _customerWorkPhone = customerWorkPhone
        _customerCell = customerCell
        _birthday = birthday
        _voucherRedeemed = voucherRedeemed
        _vouchersOutstanding = vouchersOutstanding
        _vouchersExpired = vouchersExpired
        _soonestVoucherExpiry = soonestVoucherExpiry
        _signUpStoreName = signUpStoreName
        _obletia_ID = obletia_ID
    End Sub 'New

    ''' <summary>
    ''' Loads a <see cref="CustomerLoyaltyAllInformationExportClass"/> object from a data context.
    ''' </summary>
    ''' <param name="reader">A <see cref="IDataReader"/> object.</param>
    Public Sub New(ByVal reader As IDataReader)
        ' Delegates with closeAfterRead True, so the reader is closed after this single row. To
        ' load several rows from one reader, call the two-argument overload with False.
        Me.New(reader, True)
    End Sub 'New

    ''' <summary>
    ''' Loads a <see cref="CustomerLoyaltyAllInformationExportClass"/> object from a data context.
    ''' </summary>
    ''' <param name="reader">A <see cref="IDataReader"/> object.</param>
    ''' <param name="closeAfterRead">True to close the source after the read.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Never calls Read, so the caller must already have the reader positioned on a row. The
        ' columns are looked up by the same names the properties use.
        MyBase.New()
        ' CType(Nothing, String) passes a Nothing typed as String, so the call's third argument
        ' matches the field's type.
        _cardNumber = DataHelper.TryGetValueFromReader(reader, "CardNumber", CType(Nothing, String))
        _customerSalutation = DataHelper.TryGetValueFromReader(reader, "CustomerSalutation", CType(Nothing, String))
        _customerFirstName = DataHelper.TryGetValueFromReader(reader, "CustomerFirstName", CType(Nothing, String))
        _customerLastName = DataHelper.TryGetValueFromReader(reader, "CustomerLastName", CType(Nothing, String))
        _gender = DataHelper.TryGetValueFromReader(reader, "Gender", CType(Nothing, String))
        ' CType(Nothing, Double) is 0, so the Double columns are paired with a zero argument.
        _currentPoints = DataHelper.TryGetValueFromReader(reader, "CurrentPoints", CType(Nothing, Double))
        _customerStatus = DataHelper.TryGetValueFromReader(reader, "CustomerStatus", CType(Nothing, String))
        ' DateJoined and SoonestVoucherExpiry use the library's DATETIME_NULL constant, while
        ' Birthday uses DateTime.MinValue. Keep this pairing in step with Empty.
        _dateJoined = DataHelper.TryGetValueFromReader(reader, "DateJoined", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _customeraddress1 = DataHelper.TryGetValueFromReader(reader, "Customeraddress1", CType(Nothing, String))
        _customeraddress2 = DataHelper.TryGetValueFromReader(reader, "Customeraddress2", CType(Nothing, String))
        _customeraddress3 = DataHelper.TryGetValueFromReader(reader, "Customeraddress3", CType(Nothing, String))
        _customerCity = DataHelper.TryGetValueFromReader(reader, "CustomerCity", CType(Nothing, String))
        _customerState = DataHelper.TryGetValueFromReader(reader, "CustomerState", CType(Nothing, String))
        _customerZip = DataHelper.TryGetValueFromReader(reader, "CustomerZip", CType(Nothing, String))
        _customerEmail = DataHelper.TryGetValueFromReader(reader, "CustomerEmail", CType(Nothing, String))
        _customerPhone = DataHelper.TryGetValueFromReader(reader, "CustomerPhone", CType(Nothing, String))
        _customerWorkPhone = DataHelper.TryGetValueFromReader(reader, "CustomerWorkPhone", CType(Nothing, String))
        _customerCell = DataHelper.TryGetValueFromReader(reader, "CustomerCell", CType(Nothing, String))
        _birthday = DataHelper.TryGetValueFromReader(reader, "Birthday", System.DateTime.MinValue)
        _voucherRedeemed = DataHelper.TryGetValueFromReader(reader, "VoucherRedeemed", CType(Nothing, Double))
        _vouchersOutstanding = DataHelper.TryGetValueFromReader(reader, "VouchersOutstanding", CType(Nothing, Double))
        _vouchersExpired = DataHelper.TryGetValueFromReader(reader, "VouchersExpired", CType(Nothing, Double))
        _soonestVoucherExpiry = DataHelper.TryGetValueFromReader(reader, "SoonestVoucherExpiry", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _signUpStoreName = DataHelper.TryGetValueFromReader(reader, "SignUpStoreName", CType(Nothing, String))
        ' CType(Nothing, Long) is 0, so the Long column is paired with a zero argument.
        _obletia_ID = DataHelper.TryGetValueFromReader(reader, "Obletia_ID", CType(Nothing, Long))

        ' Closing happens only after every column has been read. A caller that passes False keeps
        ' ownership of the reader and must close it itself.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub 'New

    ''' <summary>
    ''' Converts a dictionary to a <see cref="CustomerLoyaltyAllInformationExportClass"/>.
    ''' </summary>
    ''' <param name="dictionary">A <see cref="IDictionary"/> object.</param>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The keys match those that Items writes, so a dictionary taken from Items of one instance
        ' can build an equivalent instance. Fields are assigned directly, so no change
        ' notifications are raised.
        MyBase.New()
        ' Each call pairs the dictionary key with a fallback argument of the field's type, in the
        ' same pattern as the reader constructor.
        _cardNumber = DataHelper.TryGetValueFromDictionary(dictionary, "CardNumber", CType(Nothing, String))
        _customerSalutation = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerSalutation", CType(Nothing, String))
        _customerFirstName = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerFirstName", CType(Nothing, String))
        _customerLastName = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerLastName", CType(Nothing, String))
        _gender = DataHelper.TryGetValueFromDictionary(dictionary, "Gender", CType(Nothing, String))
        _currentPoints = DataHelper.TryGetValueFromDictionary(dictionary, "CurrentPoints", CType(Nothing, Double))
        _customerStatus = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerStatus", CType(Nothing, String))
        _dateJoined = DataHelper.TryGetValueFromDictionary(dictionary, "DateJoined", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _customeraddress1 = DataHelper.TryGetValueFromDictionary(dictionary, "Customeraddress1", CType(Nothing, String))
        _customeraddress2 = DataHelper.TryGetValueFromDictionary(dictionary, "Customeraddress2", CType(Nothing, String))
        _customeraddress3 = DataHelper.TryGetValueFromDictionary(dictionary, "Customeraddress3", CType(Nothing, String))
        _customerCity = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerCity", CType(Nothing, String))
        _customerState = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerState", CType(Nothing, String))
        _customerZip = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerZip", CType(Nothing, String))
        _customerEmail = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerEmail", CType(Nothing, String))
        _customerPhone = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerPhone", CType(Nothing, String))
        _customerWorkPhone = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerWorkPhone", CType(Nothing, String))
        _customerCell = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerCell", CType(Nothing, String))
        _birthday = DataHelper.TryGetValueFromDictionary(dictionary, "Birthday", System.DateTime.MinValue)
        _voucherRedeemed = DataHelper.TryGetValueFromDictionary(dictionary, "VoucherRedeemed", CType(Nothing, Double))
        _vouchersOutstanding = DataHelper.TryGetValueFromDictionary(dictionary, "VouchersOutstanding", CType(Nothing, Double))
        _vouchersExpired = DataHelper.TryGetValueFromDictionary(dictionary, "VouchersExpired", CType(Nothing, Double))
        _soonestVoucherExpiry = DataHelper.TryGetValueFromDictionary(dictionary, "SoonestVoucherExpiry", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _signUpStoreName = DataHelper.TryGetValueFromDictionary(dictionary, "SignUpStoreName", CType(Nothing, String))
        _obletia_ID = DataHelper.TryGetValueFromDictionary(dictionary, "Obletia_ID", CType(Nothing, Long))
    End Sub 'New

    ''' <summary>
    ''' source must not be Nothing, because the first property read on it would throw a
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal source As CustomerLoyaltyAllInformationExportClass)
        MyBase.New()
        ' Copies through the property setters rather than the fields. Each value that differs from
        ' this new instance's default therefore calls OnPropertyChanged during construction, and
        ' because the properties are Overridable, a derived class's setter runs here too.
        Me.CardNumber = source.CardNumber
        Me.CustomerSalutation = source.CustomerSalutation
        Me.CustomerFirstName = source.CustomerFirstName
        Me.CustomerLastName = source.CustomerLastName
        Me.Gender = source.Gender
        ' With source CurrentPoints 0 the setter sees no change and stays silent, while 12.5
        ' clears the cache and notifies for CurrentPoints.
        Me.CurrentPoints = source.CurrentPoints
        Me.CustomerStatus = source.CustomerStatus
        Me.DateJoined = source.DateJoined
        Me.Customeraddress1 = source.Customeraddress1
        Me.Customeraddress2 = source.Customeraddress2
        Me.Customeraddress3 = source.Customeraddress3
        Me.CustomerCity = source.CustomerCity
        Me.CustomerState = source.CustomerState
        Me.CustomerZip = source.CustomerZip
        Me.CustomerEmail = source.CustomerEmail
        Me.CustomerPhone = source.CustomerPhone
        Me.CustomerWorkPhone = source.CustomerWorkPhone
        Me.CustomerCell = source.CustomerCell
        ' If source.Birthday is MinValue, this assignment is a no-op, because the new instance's
        ' Birthday already equals MinValue.
        Me.Birthday = source.Birthday
        Me.VoucherRedeemed = source.VoucherRedeemed
        Me.VouchersOutstanding = source.VouchersOutstanding
        Me.VouchersExpired = source.VouchersExpired
        Me.SoonestVoucherExpiry = source.SoonestVoucherExpiry
        Me.SignUpStoreName = source.SignUpStoreName
        Me.Obletia_ID = source.Obletia_ID
    End Sub 'New

#End Region

#Region " IEntity Overrides "
    ''' <summary>
    ''' Returns a symmetrical dictionary for this <see cref="CustomerLoyaltyAllInformationExportClass"/>.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilds only when a setter or construction has left the cache as Nothing. Repeated
            ' reads with no changes return the same dictionary.
            If _items Is Nothing Then
                ' Each build uses a fresh dictionary, so Add cannot hit a duplicate key from an
                ' earlier build.
                _items = New Dictionary(Of String, Object)

                ' The keys and their order match PropertyInformation and the dictionary
                ' constructor. A new property needs an entry in all three places.
                _items.Add("CardNumber", _cardNumber)
                _items.Add("CustomerSalutation", _customerSalutation)
                _items.Add("CustomerFirstName", _customerFirstName)
                _items.Add("CustomerLastName", _customerLastName)
                _items.Add("Gender", _gender)
                ' Value-type fields are boxed at build time, so the dictionary holds a snapshot. A
                ' later change reaches it only because the setter discards the cache.
                _items.Add("CurrentPoints", _currentPoints)
                _items.Add("CustomerStatus", _customerStatus)
                _items.Add("DateJoined", _dateJoined)
                _items.Add("Customeraddress1", _customeraddress1)
                _items.Add("Customeraddress2", _customeraddress2)
                _items.Add("Customeraddress3", _customeraddress3)
                _items.Add("CustomerCity", _customerCity)
                _items.Add("CustomerState", _customerState)
                _items.Add("CustomerZip", _customerZip)
                _items.Add("CustomerEmail", _customerEmail)
                _items.Add("CustomerPhone", _customerPhone)
                _items.Add("CustomerWorkPhone", _customerWorkPhone)
                _items.Add("CustomerCell", _customerCell)
                _items.Add("Birthday", _birthday)
                _items.Add("VoucherRedeemed", _voucherRedeemed)
                _items.Add("VouchersOutstanding", _vouchersOutstanding)
                _items.Add("VouchersExpired", _vouchersExpired)
                _items.Add("SoonestVoucherExpiry", _soonestVoucherExpiry)
                _items.Add("SignUpStoreName", _signUpStoreName)
                _items.Add("Obletia_ID", _obletia_ID)

            End If

            ' Returns the cached instance itself. Edits a caller makes to it are not written back
            ' to the fields, and they persist until the next real property change discards the
            ' cache.
            Return Me._items
        End Get
    End Property

#End Region

#Region " Statics "
    ''' <summary>
    ''' Backing store for Empty, shared by all callers and created on first access.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As CustomerLoyaltyAllInformationExportClass
    ''' <summary>
    ''' Gets a empty instance of a <see cref="CustomerLoyaltyAllInformationExportClass"/>.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As CustomerLoyaltyAllInformationExportClass
        Get
            ' Built once on first access. Afterwards every caller receives the same object, so a
            ' setter call on Empty changes it for everyone.
            If _empty Is Nothing Then
                Dim emptyInstance As New CustomerLoyaltyAllInformationExportClass()

                With emptyInstance
                    ' On a freshly created instance these Nothing assignments match the current
                    ' field values, so most of them are no-ops that raise no notification.
                    .CardNumber = Nothing
                    .CustomerSalutation = Nothing
                    .CustomerFirstName = Nothing
                    .CustomerLastName = Nothing
                    .Gender = Nothing
                    ' Nothing converts to 0 for a Double, so CurrentPoints and the voucher amounts
                    ' stay 0.
                    .CurrentPoints = Nothing
                    .CustomerStatus = Nothing
                    ' Changes DateJoined from the default Date to DATETIME_NULL, so Empty uses the
                    ' same marker as the reader and dictionary paths.
                    .DateJoined = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .Customeraddress1 = Nothing
                    .Customeraddress2 = Nothing
                    .Customeraddress3 = Nothing
                    .CustomerCity = Nothing
                    .CustomerState = Nothing
                    .CustomerZip = Nothing
                    .CustomerEmail = Nothing
                    .CustomerPhone = Nothing
                    .CustomerWorkPhone = Nothing
                    .CustomerCell = Nothing
                    ' MinValue is already the default here, so this matches Birthday's fallback
                    ' without raising a change.
                    .Birthday = System.DateTime.MinValue
                    .VoucherRedeemed = Nothing
                    .VouchersOutstanding = Nothing
                    .VouchersExpired = Nothing
                    .SoonestVoucherExpiry = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .SignUpStoreName = Nothing
                    .Obletia_ID = Nothing

                End With
                ' Published only after every property has been set, so callers never receive a
                ' half-filled Empty from this assignment.
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call by looking up each public property by name through
    ''' reflection. The order matches Items.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim props As New RENVATEC.Utilities.PropertyInfoCollection()
        ' GetType resolves to this class itself, so properties added by a derived class are not
        ' included.
        Dim t As Type = GetType(CustomerLoyaltyAllInformationExportClass)

        ' Type.GetProperty returns Nothing when no public property has the given name, so renaming
        ' a property without updating this string adds a Nothing entry.
        props.Add(t.GetProperty("CardNumber"))
        props.Add(t.GetProperty("CustomerSalutation"))
        props.Add(t.GetProperty("CustomerFirstName"))
        props.Add(t.GetProperty("CustomerLastName"))
        props.Add(t.GetProperty("Gender"))
        props.Add(t.GetProperty("CurrentPoints"))
        props.Add(t.GetProperty("CustomerStatus"))
        props.Add(t.GetProperty("DateJoined"))
        props.Add(t.GetProperty("Customeraddress1"))
        props.Add(t.GetProperty("Customeraddress2"))
        props.Add(t.GetProperty("Customeraddress3"))
        props.Add(t.GetProperty("CustomerCity"))
        props.Add(t.GetProperty("CustomerState"))
        props.Add(t.GetProperty("CustomerZip"))
        props.Add(t.GetProperty("CustomerEmail"))
        props.Add(t.GetProperty("CustomerPhone"))
        props.Add(t.GetProperty("CustomerWorkPhone"))
        props.Add(t.GetProperty("CustomerCell"))
        props.Add(t.GetProperty("Birthday"))
        props.Add(t.GetProperty("VoucherRedeemed"))
        props.Add(t.GetProperty("VouchersOutstanding"))
        props.Add(t.GetProperty("VouchersExpired"))
        props.Add(t.GetProperty("SoonestVoucherExpiry"))
        props.Add(t.GetProperty("SignUpStoreName"))
        props.Add(t.GetProperty("Obletia_ID"))

        ' The caller owns the returned collection, because a new one is built on every call.
        Return props
    End Function 'PropertyInformation

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

        ' Returns the same list as PropertyInformation, because the reader constructor reads
        ' exactly the columns that match these property names.
        Return PropertyInformation()
    End Function 'ReaderPropertyInformation

#End Region

End Class 'CustomerLoyaltyAllInformationExportClass

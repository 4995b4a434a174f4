' Holds one customer's loyalty scheme membership record (balances, level names, running totals and
' visit dates) and reports edits through the EntityBase change notification. An instance is filled
' from the current row of an IDataReader, from a dictionary keyed by the same column names, from a
' full argument list, or by copying another instance. Every property setter compares the old and
' new value, stores a change, discards the cached Items dictionary and then raises
' OnPropertyChanged, so Items is rebuilt from the current fields on its next read.
' PropertyInformation exposes the same eighteen properties through reflection for the list's data
' reader, and Empty supplies one shared default instance.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' The reader, dictionary and argument-list constructors write the fields directly and raise no
''' property-change notification, while the copy constructor and Empty go through the Overridable
''' setters and so do raise them.
''' </summary>
<Serializable()> _
Public Class LoyaltySchemeInfo

    Inherits EntityBase

    ''' <summary>
    ''' The three ID fields use Long.MinValue as their no-value marker in the reader, dictionary and
    ''' Empty paths, but a plain New() leaves them at 0, so code testing for an unset ID must know
    ''' which path built the record.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerInformationID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _newLoyaltySchemeLevelID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _newLoyaltySchemeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _quantityBalance As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _monetaryValueBalance As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateJoined As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateLeft As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _active As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _schemeLevelName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _alternateSchemeLevelName As String
    ''' <summary>
    ''' PointsToUpgrade and TotalPoints have no initializer and start at 0 after New(), but the
    ''' reader, dictionary and Empty paths use Double.MinValue instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pointsToUpgrade As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalSales As Decimal = 0D
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalPoints As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalVisits As Short = 0S
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _internalLastVisit As Date = New Date(1900, 1, 1)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _externalLastVisit As Date = New Date(1900, 1, 1)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _redeemConversionRate As Double
    ''' <summary>
    ''' Starts at Date.MinValue after New(), but the reader, dictionary and Empty paths use
    ''' MxConstants.DATETIME_NULL, as they do for DateJoined and DateLeft.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _firstPointsExpire As Date
    ''' <summary>
    ''' Created on the first read of Empty and then handed to every later caller for the life of the
    ''' process.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As LoyaltySchemeInfo
    ''' <summary>
    ''' Lazily built snapshot of all eighteen field values keyed by column name; it starts as
    ''' Nothing and each setter resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property CustomerInformationID() As Long
        Get
            Return _customerInformationID
        End Get
        Set(ByVal value As Long)
            ' CObj boxes a value type and never yields Nothing, so for these value-type properties
            ' only the middle clause can be true and the test reduces to Equals; assigning the
            ' current value again changes nothing and raises no event.
            If (CObj(_customerInformationID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _customerInformationID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_customerInformationID) IsNot Nothing) Then
                _customerInformationID = value
                ' Clearing _items before raising the event means a handler that reads Items
                ' already sees the new value instead of the old snapshot.
                _items = Nothing
                OnPropertyChanged("CustomerInformationID")
            End If
        End Set
    End Property

    Public Overridable Property NewLoyaltySchemeLevelID() As Long
        Get
            Return _newLoyaltySchemeLevelID
        End Get
        Set(ByVal value As Long)
            If (CObj(_newLoyaltySchemeLevelID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _newLoyaltySchemeLevelID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_newLoyaltySchemeLevelID) IsNot Nothing) Then
                _newLoyaltySchemeLevelID = value
                _items = Nothing
                OnPropertyChanged("NewLoyaltySchemeLevelID")
            End If
        End Set
    End Property

    Public Overridable Property NewLoyaltySchemeID() As Long
        Get
            Return _newLoyaltySchemeID
        End Get
        Set(ByVal value As Long)
            If (CObj(_newLoyaltySchemeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _newLoyaltySchemeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_newLoyaltySchemeID) IsNot Nothing) Then
                _newLoyaltySchemeID = value
                _items = Nothing
                OnPropertyChanged("NewLoyaltySchemeID")
            End If
        End Set
    End Property

    Public Overridable Property QuantityBalance() As Double
        Get
            Return _quantityBalance
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so re-assigning
            ' either of those raises no notification.
            If (CObj(_quantityBalance) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _quantityBalance.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_quantityBalance) IsNot Nothing) Then
                _quantityBalance = value
                _items = Nothing
                OnPropertyChanged("QuantityBalance")
            End If
        End Set
    End Property

    Public Overridable Property MonetaryValueBalance() As Double
        Get
            Return _monetaryValueBalance
        End Get
        Set(ByVal value As Double)
            If (CObj(_monetaryValueBalance) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _monetaryValueBalance.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_monetaryValueBalance) IsNot Nothing) Then
                _monetaryValueBalance = value
                _items = Nothing
                OnPropertyChanged("MonetaryValueBalance")
            End If
        End Set
    End Property

    Public Overridable Property DateJoined() As Date
        Get
            Return _dateJoined
        End Get
        Set(ByVal value As Date)
            ' DateTime.Equals compares ticks only, so assigning the same moment with a different
            ' DateTimeKind counts as no change and the stored Kind stays as it was.
            If (CObj(_dateJoined) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _dateJoined.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dateJoined) IsNot Nothing) Then
                _dateJoined = value
                _items = Nothing
                OnPropertyChanged("DateJoined")
            End If
        End Set
    End Property

    Public Overridable Property DateLeft() As Date
        Get
            Return _dateLeft
        End Get
        Set(ByVal value As Date)
            If (CObj(_dateLeft) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _dateLeft.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dateLeft) IsNot Nothing) Then
                _dateLeft = value
                _items = Nothing
                OnPropertyChanged("DateLeft")
            End If
        End Set
    End Property

    Public Overridable Property Active() As Boolean
        Get
            Return _active
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_active) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _active.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_active) IsNot Nothing) Then
                _active = value
                _items = Nothing
                OnPropertyChanged("Active")
            End If
        End Set
    End Property

    Public Overridable Property SchemeLevelName() As String
        Get
            Return _schemeLevelName
        End Get
        Set(ByVal value As String)
            ' When the stored name is Nothing the first clause already decides the result, so
            ' Equals is never called on Nothing; String.Equals is ordinal and case-sensitive, so a
            ' change of letter case alone counts as a change.
            If (_schemeLevelName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _schemeLevelName.Equals(value)) OrElse (value Is Nothing AndAlso _schemeLevelName IsNot Nothing) Then
                _schemeLevelName = value
                _items = Nothing
                OnPropertyChanged("SchemeLevelName")
            End If
        End Set
    End Property

    Public Overridable Property AlternateSchemeLevelName() As String
        Get
            Return _alternateSchemeLevelName
        End Get
        Set(ByVal value As String)
            If (_alternateSchemeLevelName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _alternateSchemeLevelName.Equals(value)) OrElse (value Is Nothing AndAlso _alternateSchemeLevelName IsNot Nothing) Then
                _alternateSchemeLevelName = value
                _items = Nothing
                OnPropertyChanged("AlternateSchemeLevelName")
            End If
        End Set
    End Property

    Public Overridable Property PointsToUpgrade() As Double
        Get
            Return _pointsToUpgrade
        End Get
        Set(ByVal value As Double)
            If (CObj(_pointsToUpgrade) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _pointsToUpgrade.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pointsToUpgrade) IsNot Nothing) Then
                _pointsToUpgrade = value
                _items = Nothing
                OnPropertyChanged("PointsToUpgrade")
            End If
        End Set
    End Property

    Public Overridable Property TotalSales() As Decimal
        Get
            Return _totalSales
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, so 1.0D and 1.00D count as equal and the
            ' stored scale is kept when only the scale differs.
            If (CObj(_totalSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _totalSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalSales) IsNot Nothing) Then
                _totalSales = value
                _items = Nothing
                OnPropertyChanged("TotalSales")
            End If
        End Set
    End Property

    Public Overridable Property TotalPoints() As Double
        Get
            Return _totalPoints
        End Get
        Set(ByVal value As Double)
            If (CObj(_totalPoints) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _totalPoints.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalPoints) IsNot Nothing) Then
                _totalPoints = value
                _items = Nothing
                OnPropertyChanged("TotalPoints")
            End If
        End Set
    End Property

    Public Overridable Property TotalVisits() As Short
        Get
            Return _totalVisits
        End Get
        Set(ByVal value As Short)
            If (CObj(_totalVisits) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _totalVisits.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalVisits) IsNot Nothing) Then
                _totalVisits = value
                _items = Nothing
                OnPropertyChanged("TotalVisits")
            End If
        End Set
    End Property

    Public Overridable Property InternalLastVisit() As Date
        Get
            Return _internalLastVisit
        End Get
        Set(ByVal value As Date)
            If (CObj(_internalLastVisit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _internalLastVisit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_internalLastVisit) IsNot Nothing) Then
                _internalLastVisit = value
                _items = Nothing
                OnPropertyChanged("InternalLastVisit")
            End If
        End Set
    End Property

    Public Overridable Property ExternalLastVisit() As Date
        Get
            Return _externalLastVisit
        End Get
        Set(ByVal value As Date)
            If (CObj(_externalLastVisit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _externalLastVisit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_externalLastVisit) IsNot Nothing) Then
                _externalLastVisit = value
                _items = Nothing
                OnPropertyChanged("ExternalLastVisit")
            End If
        End Set
    End Property

    Public Overridable Property RedeemConversionRate() As Double
        Get
            Return _redeemConversionRate
        End Get
        Set(ByVal value As Double)
            If (CObj(_redeemConversionRate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _redeemConversionRate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_redeemConversionRate) IsNot Nothing) Then
                _redeemConversionRate = value
                _items = Nothing
                OnPropertyChanged("RedeemConversionRate")
            End If
        End Set
    End Property

    Public Overridable Property FirstPointsExpire() As Date
        Get
            Return _firstPointsExpire
        End Get
        Set(ByVal value As Date)
            If (CObj(_firstPointsExpire) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _firstPointsExpire.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_firstPointsExpire) IsNot Nothing) Then
                _firstPointsExpire = value
                _items = Nothing
                OnPropertyChanged("FirstPointsExpire")
            End If
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores each argument as given, Nothing strings included, with no fallbacks applied and no
    ''' OnPropertyChanged raised.
    ''' </summary>
    Public Sub New(ByVal customerInformationID As Long, ByVal newLoyaltySchemeLevelID As Long, ByVal newLoyaltySchemeID As Long, ByVal quantityBalance As Double, ByVal monetaryValueBalance As Double, ByVal dateJoined As Date, ByVal dateLeft As Date, ByVal active As Boolean, ByVal schemeLevelName As String, ByVal alternateSchemeLevelName As String, ByVal pointsToUpgrade As Double, ByVal totalSales As Decimal, ByVal totalPoints As Double, ByVal totalVisits As Short, ByVal internalLastVisit As Date, ByVal externalLastVisit As Date, ByVal redeemConversionRate As Double, ByVal firstPointsExpire As Date)

        _customerInformationID = customerInformationID

        _newLoyaltySchemeLevelID = newLoyaltySchemeLevelID

        _newLoyaltySchemeID = newLoyaltySchemeID

        _quantityBalance = quantityBalance

        _monetaryValueBalance = monetaryValueBalance

        _dateJoined = dateJoined

        _dateLeft = dateLeft

        _active = active

        _schemeLevelName = schemeLevelName

        _alternateSchemeLevelName = alternateSchemeLevelName

        _pointsToUpgrade = pointsToUpgrade

        _totalSales = totalSales

        _totalPoints = totalPoints

        _totalVisits = totalVisits

        _internalLastVisit = internalLastVisit

        _externalLastVisit = externalLastVisit

        _redeemConversionRate = redeemConversionRate

        _firstPointsExpire = firstPointsExpire

    End Sub

    ''' <summary>
    ''' Closes the reader once this one row is read; for a reader with several rows use the
    ''' two-argument form with False, as LoyaltySchemeInfoList does.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the row the reader is already positioned on and never calls Read itself, so the caller
    ''' must advance it first; each column is fetched by name through DataHelper, with the third
    ''' argument as that field's fallback.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        _customerInformationID = DataHelper.TryGetValueFromReader(Of Long)(reader, "CustomerInformationID", Long.MinValue)

        _newLoyaltySchemeLevelID = DataHelper.TryGetValueFromReader(Of Long)(reader, "NewLoyaltySchemeLevelID", Long.MinValue)

        _newLoyaltySchemeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "NewLoyaltySchemeID", Long.MinValue)

        _quantityBalance = DataHelper.TryGetValueFromReader(Of Double)(reader, "QuantityBalance", 0)

        _monetaryValueBalance = DataHelper.TryGetValueFromReader(Of Double)(reader, "MonetaryValueBalance", 0)

        _dateJoined = DataHelper.TryGetValueFromReader(Of Date)(reader, "DateJoined", MxConstants.DATETIME_NULL)

        _dateLeft = DataHelper.TryGetValueFromReader(Of Date)(reader, "DateLeft", MxConstants.DATETIME_NULL)

        _active = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Active", False)

        ' String columns fall back to Nothing here, while the dictionary constructor and Empty use
        ' String.Empty, so code comparing level names must handle both.
        _schemeLevelName = DataHelper.TryGetValueFromReader(Of String)(reader, "SchemeLevelName", Nothing)

        _alternateSchemeLevelName = DataHelper.TryGetValueFromReader(Of String)(reader, "AlternateSchemeLevelName", Nothing)

        ' With the Double.MinValue fallback for PointsToUpgrade or TotalPoints, RedeemedPoints
        ' becomes Double.MinValue minus the balance, which rounds back to Double.MinValue.
        _pointsToUpgrade = DataHelper.TryGetValueFromReader(Of Double)(reader, "PointsToUpgrade", Double.MinValue)

        _totalSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalSales", Decimal.Zero)

        _totalPoints = DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalPoints", Double.MinValue)

        _totalVisits = DataHelper.TryGetValueFromReader(Of Short)(reader, "TotalVisits", 0S)

        _internalLastVisit = DataHelper.TryGetValueFromReader(Of Date)(reader, "InternalLastVisit", New Date(1900, 1, 1))

        _externalLastVisit = DataHelper.TryGetValueFromReader(Of Date)(reader, "ExternalLastVisit", New Date(1900, 1, 1))

        _redeemConversionRate = DataHelper.TryGetValueFromReader(Of Double)(reader, "RedeemConversionRate", 0)

        _firstPointsExpire = DataHelper.TryGetValueFromReader(Of Date)(reader, "FirstPointsExpire", MxConstants.DATETIME_NULL)

        ' The close comes only after all eighteen fields are read, so no column is fetched from a
        ' closed reader.
        If (closeAfterRead) Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' The keys match the ones Items writes, and Dictionary(Of String, Object) implements
    ''' IDictionary, so one instance's Items can be passed here to build another.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _customerInformationID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "CustomerInformationID", Long.MinValue)

        _newLoyaltySchemeLevelID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NewLoyaltySchemeLevelID", Long.MinValue)

        _newLoyaltySchemeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NewLoyaltySchemeID", Long.MinValue)

        _quantityBalance = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "QuantityBalance", 0)

        _monetaryValueBalance = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MonetaryValueBalance", 0)

        _dateJoined = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "DateJoined", MxConstants.DATETIME_NULL)

        _dateLeft = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "DateLeft", MxConstants.DATETIME_NULL)

        _active = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Active", False)

        ' Unlike the reader constructor, missing names become String.Empty rather than Nothing
        ' here.
        _schemeLevelName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SchemeLevelName", String.Empty)

        _alternateSchemeLevelName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AlternateSchemeLevelName", String.Empty)

        _pointsToUpgrade = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PointsToUpgrade", Double.MinValue)

        _totalSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalSales", Decimal.Zero)

        _totalPoints = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalPoints", Double.MinValue)

        _totalVisits = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "TotalVisits", 0S)

        _internalLastVisit = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "InternalLastVisit", New Date(1900, 1, 1))

        _externalLastVisit = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "ExternalLastVisit", New Date(1900, 1, 1))

        _redeemConversionRate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "RedeemConversionRate", 0)

        _firstPointsExpire = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "FirstPointsExpire", MxConstants.DATETIME_NULL)

    End Sub

    ''' <summary>
    ''' Copies through the setters, so OnPropertyChanged fires only for properties whose source
    ''' value differs from the new instance's starting value; for example, a source QuantityBalance
    ''' of 0 raises nothing because the field already starts at 0. A source of Nothing fails on the
    ''' first line with a NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal source As LoyaltySchemeInfo)

        Me.CustomerInformationID = source.CustomerInformationID

        Me.NewLoyaltySchemeLevelID = source.NewLoyaltySchemeLevelID

        Me.NewLoyaltySchemeID = source.NewLoyaltySchemeID

        Me.QuantityBalance = source.QuantityBalance

        Me.MonetaryValueBalance = source.MonetaryValueBalance

        Me.DateJoined = source.DateJoined

        Me.DateLeft = source.DateLeft

        Me.Active = source.Active

        ' The two name strings end up shared with the source rather than duplicated, which is
        ' enough because .NET strings are immutable.
        Me.SchemeLevelName = source.SchemeLevelName

        Me.AlternateSchemeLevelName = source.AlternateSchemeLevelName

        Me.PointsToUpgrade = source.PointsToUpgrade

        Me.TotalSales = source.TotalSales

        Me.TotalPoints = source.TotalPoints

        Me.TotalVisits = source.TotalVisits

        Me.InternalLastVisit = source.InternalLastVisit

        Me.ExternalLastVisit = source.ExternalLastVisit

        Me.RedeemConversionRate = source.RedeemConversionRate

        Me.FirstPointsExpire = source.FirstPointsExpire

    End Sub

    ''' <summary>
    ''' XmlIgnore keeps this derived snapshot out of XML serialization. The values are boxed copies
    ''' taken when the dictionary is built, and the same dictionary object is returned until a
    ''' setter clears it, so a caller's edits to it stay visible there until then but never reach
    ''' the fields.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)

                ' Key names and order match PropertyInformation and the column names the reader
                ' and dictionary constructors look up.
                _items.Add("CustomerInformationID", _customerInformationID)
                _items.Add("NewLoyaltySchemeLevelID", _newLoyaltySchemeLevelID)
                _items.Add("NewLoyaltySchemeID", _newLoyaltySchemeID)
                _items.Add("QuantityBalance", _quantityBalance)
                _items.Add("MonetaryValueBalance", _monetaryValueBalance)
                _items.Add("DateJoined", _dateJoined)
                _items.Add("DateLeft", _dateLeft)
                _items.Add("Active", _active)
                _items.Add("SchemeLevelName", _schemeLevelName)
                _items.Add("AlternateSchemeLevelName", _alternateSchemeLevelName)
                _items.Add("PointsToUpgrade", _pointsToUpgrade)
                _items.Add("TotalSales", _totalSales)
                _items.Add("TotalPoints", _totalPoints)
                _items.Add("TotalVisits", _totalVisits)
                _items.Add("InternalLastVisit", _internalLastVisit)
                _items.Add("ExternalLastVisit", _externalLastVisit)
                _items.Add("RedeemConversionRate", _redeemConversionRate)
                _items.Add("FirstPointsExpire", _firstPointsExpire)
            End If

            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Built once through the setters and stored in _empty; every later call returns that same
    ''' object rather than a fresh one, and its values repeat the reader fallbacks except for the
    ''' two names.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As LoyaltySchemeInfo
        Get
            If (_empty Is Nothing) Then
                Dim emptyInstance As New LoyaltySchemeInfo()

                emptyInstance.CustomerInformationID = Long.MinValue

                emptyInstance.NewLoyaltySchemeLevelID = Long.MinValue

                emptyInstance.NewLoyaltySchemeID = Long.MinValue

                emptyInstance.QuantityBalance = 0

                emptyInstance.MonetaryValueBalance = 0

                emptyInstance.DateJoined = MxConstants.DATETIME_NULL

                emptyInstance.DateLeft = MxConstants.DATETIME_NULL

                emptyInstance.Active = False

                ' String.Empty here matches the dictionary constructor, not the reader
                ' constructor's Nothing.
                emptyInstance.SchemeLevelName = String.Empty

                emptyInstance.AlternateSchemeLevelName = String.Empty

                emptyInstance.PointsToUpgrade = Double.MinValue

                emptyInstance.TotalSales = Decimal.Zero

                emptyInstance.TotalPoints = Double.MinValue

                emptyInstance.TotalVisits = 0S

                emptyInstance.InternalLastVisit = New Date(1900, 1, 1)

                emptyInstance.ExternalLastVisit = New Date(1900, 1, 1)

                emptyInstance.RedeemConversionRate = 0

                emptyInstance.FirstPointsExpire = MxConstants.DATETIME_NULL

                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call by looking each public property up by name through
    ''' reflection, in the same order as Items; GetProperty returns Nothing when no public property
    ''' has the given name, so renaming a property without updating its string here adds Nothing to
    ''' the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim props As New PropertyInfoCollection()

        Dim t As System.Type = GetType(LoyaltySchemeInfo)

        props.Add(t.GetProperty("CustomerInformationID"))

        props.Add(t.GetProperty("NewLoyaltySchemeLevelID"))

        props.Add(t.GetProperty("NewLoyaltySchemeID"))

        props.Add(t.GetProperty("QuantityBalance"))

        props.Add(t.GetProperty("MonetaryValueBalance"))

        props.Add(t.GetProperty("DateJoined"))

        props.Add(t.GetProperty("DateLeft"))

        props.Add(t.GetProperty("Active"))

        props.Add(t.GetProperty("SchemeLevelName"))

        props.Add(t.GetProperty("AlternateSchemeLevelName"))

        props.Add(t.GetProperty("PointsToUpgrade"))

        props.Add(t.GetProperty("TotalSales"))

        props.Add(t.GetProperty("TotalPoints"))

        props.Add(t.GetProperty("TotalVisits"))

        props.Add(t.GetProperty("InternalLastVisit"))

        props.Add(t.GetProperty("ExternalLastVisit"))

        props.Add(t.GetProperty("RedeemConversionRate"))

        props.Add(t.GetProperty("FirstPointsExpire"))

        Return props

    End Function

    ''' <summary>
    ''' LoyaltySchemeInfoList.CreateReader passes this collection to its business-object reader, so
    ''' that reader exposes exactly the properties PropertyInformation lists.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        Return PropertyInformation()

    End Function

    ''' <summary>
    ''' Derived from the totals instead of being stored: with TotalPoints 150 and QuantityBalance 40
    ''' the result is 150 - 40 = 110.
    ''' </summary>
    Public ReadOnly Property RedeemedPoints() As Double
        Get
            Return Me.TotalPoints - Me.QuantityBalance
        End Get
    End Property

    Public ReadOnly Property ExpiredPoints() As Double
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Ties go to InternalLastVisit; when neither visit was ever set, both hold the same default
    ''' early date, which is then returned.
    ''' </summary>
    Public ReadOnly Property LastVisit() As Date
        Get
            ' Return whichever visit is the most current.
            If Me.ExternalLastVisit <= Me.InternalLastVisit Then
                Return Me.InternalLastVisit
            Else
                Return Me.ExternalLastVisit
            End If
        End Get
    End Property

End Class

' Holds one customer's loyalty-scheme balance row as a serializable entity: quantities, monetary
' values and their balances, multipliers, dates, flags and linking IDs. It can be built from
' explicit values, a data reader, a dictionary or another instance. Every property setter compares
' the incoming value with the stored one. Only when they differ does it store the value, discard
' the cached Items dictionary and call OnPropertyChanged, so a rebuilt Items always shows current
' values. Items, both loading constructors and PropertyInformation use the same twenty-one
' property names. Missing values are marked by sentinels such as Int64.MinValue, Double.MinValue,
' MxConstants.DATETIME_NULL or a Nullable without a value, which Empty uses throughout.
Option Explicit On
Option Strict On

Imports System.Reflection
Imports System.Xml.Serialization

Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' Serializable covers every field, including the cached _items dictionary, for runtime
''' serialization. Items itself is left out of XML serialization by its own XmlIgnore attribute.
''' </summary>
<Serializable()> _
Public Class LoyaltySchemeCustomerBalanceClass
    Inherits EntityBase

#Region " Flags Enumeration "

    ''' <summary>
    ''' These are bit values meant to be combined with Or and tested with And against the Flags
    ''' property. For example, Manual Or ByFix gives 12, and 12 And Manual gives Manual again. The
    ''' enum is Integer-based while the property is a Short, so a conversion is needed in both
    ''' directions.
    ''' </summary>
    <Flags()> _
    Public Enum FlagsEnums As Integer
        Undefined = 0               'Undefined .. default
        Online = 1                  'On-line/(Batched .. !!Not used!!)
        Offline = 2                 'Off-line/(Realtime .. !!Not used!!)
        Manual = 4                  'Manually created & will not be overwritten in POS publish
        ByFix = 8                   'Manually created & last updated version will not be overwritten.
    End Enum

#End Region

#Region " Declarations "

    ''' <summary>
    ''' DebuggerBrowsable Never hides each backing field in debugger views so only the properties
    ''' show. Outside the constructors, fields are written only through the setters, which keeps
    ''' change tracking and the Items cache consistent.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _newLoyaltySchemeBalanceID As Nullable(Of Int64)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _newLoyaltySchemeID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerInformationID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _quantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _monetaryValue As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _quantityBalance As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _monetaryValueBalance As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSummaryID As Nullable(Of Int64)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateCreated As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateExpires As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateUpdated As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _active As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _posTransactionID As Nullable(Of Int64)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Nullable(Of Int64)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reason As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exceptionPointsMultiplier As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _benefitPointsMultiplier As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _benefitPointsAdded As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _flags As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _addedByUserID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _addedByAgentID As String

    ''' <summary>
    ''' Created on the first Empty call and then handed to every caller for the life of the
    ''' application domain.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As LoyaltySchemeCustomerBalanceClass

    ''' <summary>
    ''' Cache behind Items, where Nothing means not yet built or out of date. Each setter that
    ''' changes a value resets it to Nothing, and the next read of Items rebuilds it from the
    ''' fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Property Get / Set "

    Public Overridable Property NewLoyaltySchemeBalanceID() As Nullable(Of Int64)
        Get
            Return _newLoyaltySchemeBalanceID
        End Get
        Set(ByVal value As Nullable(Of Int64))
            ' AndAlso binds tighter than OrElse. The change fires when the old value is empty and
            ' the new one is not, or when the old one has a value that Int64.Equals rejects.
            ' Equals gets the new value boxed, so an empty new value arrives as Nothing and never
            ' equals. Example: 5 to 5 does nothing, 5 to 6 fires, 5 to Nothing fires, and Nothing
            ' to Nothing does nothing.
            If _newLoyaltySchemeBalanceID.HasValue = False AndAlso value.HasValue = True OrElse _
               _newLoyaltySchemeBalanceID.HasValue = True AndAlso _newLoyaltySchemeBalanceID.Value.Equals(value) = False Then
                _newLoyaltySchemeBalanceID = value
                ' The cache is cleared before OnPropertyChanged so that a handler reading Items in
                ' response already sees the new value.
                _items = Nothing
                OnPropertyChanged("NewLoyaltySchemeBalanceID")
            End If
        End Set
    End Property
    Public Overridable Property NewLoyaltySchemeID() As Int64
        Get
            Return _newLoyaltySchemeID
        End Get
        Set(ByVal value As Int64)
            ' CObj boxes the value type into a non-Nothing object, so every Is Nothing test here
            ' is False. The whole condition reduces to Equals returning False. Example: 7 to 7
            ' raises nothing, and 7 to 8 stores 8 and raises the event.
            If CObj(_newLoyaltySchemeID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso _newLoyaltySchemeID.Equals(value) = False OrElse CObj(value) Is Nothing AndAlso CObj(_newLoyaltySchemeID) IsNot Nothing) Then
                _newLoyaltySchemeID = value
                _items = Nothing
                OnPropertyChanged("NewLoyaltySchemeID")
            End If
        End Set
    End Property
    Public Overridable Property CustomerInformationID() As Int64
        Get
            Return _customerInformationID
        End Get
        Set(ByVal value As Int64)
            If CObj(_customerInformationID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso _customerInformationID.Equals(value) = False OrElse CObj(value) Is Nothing AndAlso CObj(_customerInformationID) IsNot Nothing) Then
                _customerInformationID = value
                _items = Nothing
                OnPropertyChanged("CustomerInformationID")
            End If
        End Set
    End Property
    Public Overridable Property Quantity() As Double
        Get
            Return _quantity
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN over NaN raises nothing.
            ' It also treats 0.0 and -0.0 as equal, so that switch is not stored either.
            If CObj(_quantity) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso _quantity.Equals(value) = False OrElse CObj(value) Is Nothing AndAlso CObj(_quantity) IsNot Nothing) Then
                _quantity = value
                _items = Nothing
                OnPropertyChanged("Quantity")
            End If
        End Set
    End Property
    Public Overridable Property MonetaryValue() As Double
        Get
            Return _monetaryValue
        End Get
        Set(ByVal value As Double)
            If CObj(_monetaryValue) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso _monetaryValue.Equals(value) = False OrElse CObj(value) Is Nothing AndAlso CObj(_monetaryValue) IsNot Nothing) Then
                _monetaryValue = value
                _items = Nothing
                OnPropertyChanged("MonetaryValue")
            End If
        End Set
    End Property
    Public Overridable Property QuantityBalance() As Double
        Get
            Return _quantityBalance
        End Get
        Set(ByVal value As Double)
            If CObj(_quantityBalance) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso _quantityBalance.Equals(value) = False OrElse CObj(value) Is Nothing AndAlso CObj(_quantityBalance) IsNot Nothing) Then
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
            If CObj(_monetaryValueBalance) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso _monetaryValueBalance.Equals(value) = False OrElse CObj(value) Is Nothing AndAlso CObj(_monetaryValueBalance) IsNot Nothing) Then
                _monetaryValueBalance = value
                _items = Nothing
                OnPropertyChanged("MonetaryValueBalance")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same rule as NewLoyaltySchemeBalanceID: a change fires only when one side is empty and the
    ''' other is not, or both have values that differ.
    ''' </summary>
    Public Overridable Property TransactionSummaryID() As Nullable(Of Int64)
        Get
            Return _transactionSummaryID
        End Get
        Set(ByVal value As Nullable(Of Int64))
            If _transactionSummaryID.HasValue = False AndAlso value.HasValue = True OrElse _
               _transactionSummaryID.HasValue = True AndAlso _transactionSummaryID.Value.Equals(value) = False Then
                _transactionSummaryID = value
                _items = Nothing
                OnPropertyChanged("TransactionSummaryID")
            End If
        End Set
    End Property
    Public Overridable Property DateCreated() As DateTime
        Get
            Return _dateCreated
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.Equals compares ticks and ignores Kind. A value with the same ticks but a
            ' different Kind is therefore treated as unchanged and not stored.
            If CObj(_dateCreated) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso _dateCreated.Equals(value) = False OrElse CObj(value) Is Nothing AndAlso CObj(_dateCreated) IsNot Nothing) Then
                _dateCreated = value
                _items = Nothing
                OnPropertyChanged("DateCreated")
            End If
        End Set
    End Property
    Public Overridable Property DateExpires() As DateTime
        Get
            Return _dateExpires
        End Get
        Set(ByVal value As DateTime)
            If CObj(_dateExpires) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso _dateExpires.Equals(value) = False OrElse CObj(value) Is Nothing AndAlso CObj(_dateExpires) IsNot Nothing) Then
                _dateExpires = value
                _items = Nothing
                OnPropertyChanged("DateExpires")
            End If
        End Set
    End Property
    Public Overridable Property DateUpdated() As DateTime
        Get
            Return _dateUpdated
        End Get
        Set(ByVal value As DateTime)
            If CObj(_dateUpdated) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso _dateUpdated.Equals(value) = False OrElse CObj(value) Is Nothing AndAlso CObj(_dateUpdated) IsNot Nothing) Then
                _dateUpdated = value
                _items = Nothing
                OnPropertyChanged("DateUpdated")
            End If
        End Set
    End Property
    Public Overridable Property Active() As Boolean
        Get
            Return _active
        End Get
        Set(ByVal value As Boolean)
            ' A new instance starts at False, so assigning False to it raises no event.
            If CObj(_active) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso _active.Equals(value) = False OrElse CObj(value) Is Nothing AndAlso CObj(_active) IsNot Nothing) Then
                _active = value
                _items = Nothing
                OnPropertyChanged("Active")
            End If
        End Set
    End Property
    Public Overridable Property PosTransactionID() As Nullable(Of Int64)
        Get
            Return _posTransactionID
        End Get
        Set(ByVal value As Nullable(Of Int64))
            If _posTransactionID.HasValue = False AndAlso value.HasValue = True OrElse _
               _posTransactionID.HasValue = True AndAlso _posTransactionID.Value.Equals(value) = False Then
                _posTransactionID = value
                _items = Nothing
                OnPropertyChanged("PosTransactionID")
            End If
        End Set
    End Property
    Public Overridable Property EntityID() As Nullable(Of Int64)
        Get
            Return _entityID
        End Get
        Set(ByVal value As Nullable(Of Int64))
            If _entityID.HasValue = False AndAlso value.HasValue = True OrElse _
                _entityID.HasValue = True AndAlso _entityID.Value.Equals(value) = False Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Public Overridable Property Reason() As String
        Get
            Return _reason
        End Get
        Set(ByVal value As String)
            ' String.Equals here is ordinal and case-sensitive, so "abc" to "ABC" fires. Nothing
            ' to String.Empty fires through the first clause, and String.Empty to Nothing through
            ' the last. Nothing to Nothing does not fire.
            If _reason Is Nothing AndAlso value IsNot Nothing OrElse _
               (value IsNot Nothing AndAlso _reason.Equals(value) = False OrElse value Is Nothing AndAlso _reason IsNot Nothing) Then
                _reason = value
                _items = Nothing
                OnPropertyChanged("Reason")
            End If
        End Set
    End Property
    Public Overridable Property ExceptionPointsMultiplier() As Double
        Get
            Return _exceptionPointsMultiplier
        End Get
        Set(ByVal value As Double)
            If CObj(_exceptionPointsMultiplier) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso _exceptionPointsMultiplier.Equals(value) = False OrElse CObj(value) Is Nothing AndAlso CObj(_exceptionPointsMultiplier) IsNot Nothing) Then
                _exceptionPointsMultiplier = value
                _items = Nothing
                OnPropertyChanged("ExceptionPointsMultiplier")
            End If
        End Set
    End Property
    Public Overridable Property BenefitPointsMultiplier() As Double
        Get
            Return _benefitPointsMultiplier
        End Get
        Set(ByVal value As Double)
            If CObj(_benefitPointsMultiplier) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso _benefitPointsMultiplier.Equals(value) = False OrElse CObj(value) Is Nothing AndAlso CObj(_benefitPointsMultiplier) IsNot Nothing) Then
                _benefitPointsMultiplier = value
                _items = Nothing
                OnPropertyChanged("BenefitPointsMultiplier")
            End If
        End Set
    End Property
    Public Overridable Property BenefitPointsAdded() As Double
        Get
            Return _benefitPointsAdded
        End Get
        Set(ByVal value As Double)
            If CObj(_benefitPointsAdded) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso _benefitPointsAdded.Equals(value) = False OrElse CObj(value) Is Nothing AndAlso CObj(_benefitPointsAdded) IsNot Nothing) Then
                _benefitPointsAdded = value
                _items = Nothing
                OnPropertyChanged("BenefitPointsAdded")
            End If
        End Set
    End Property
    Public Overridable Property Flags() As Short
        Get
            Return _flags
        End Get
        Set(ByVal value As Short)
            ' The whole Short is compared, so toggling a single flag bit counts as a change and
            ' raises the event.
            If CObj(_flags) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso _flags.Equals(value) = False OrElse CObj(value) Is Nothing AndAlso CObj(_flags) IsNot Nothing) Then
                _flags = value
                _items = Nothing
                OnPropertyChanged("Flags")
            End If
        End Set
    End Property
    Public Overridable Property AddedByUserID() As Int64
        Get
            Return _addedByUserID
        End Get
        Set(ByVal value As Int64)
            If CObj(_addedByUserID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso _addedByUserID.Equals(value) = False OrElse CObj(value) Is Nothing AndAlso CObj(_addedByUserID) IsNot Nothing) Then
                _addedByUserID = value
                _items = Nothing
                OnPropertyChanged("AddedByUserID")
            End If
        End Set
    End Property
    Public Overridable Property AddedByAgentID() As String
        Get
            Return _addedByAgentID
        End Get
        Set(ByVal value As String)
            ' Follows the same null and ordinal comparison rules as Reason.
            If _addedByAgentID Is Nothing AndAlso value IsNot Nothing OrElse _
               (value IsNot Nothing AndAlso _addedByAgentID.Equals(value) = False OrElse value Is Nothing AndAlso _addedByAgentID IsNot Nothing) Then
                _addedByAgentID = value
                _items = Nothing
                OnPropertyChanged("AddedByAgentID")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its language default (0, 0.0, False, DateTime.MinValue, Nothing), not
    ''' the MinValue sentinels that Empty and the loaders use.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly, bypassing the setters, so no OnPropertyChanged call is made.
    ''' _items stays Nothing until Items is first read. Parameters follow the same order as Items
    ''' and PropertyInformation.
    ''' </summary>
    Public Sub New(ByVal newLoyaltySchemeBalanceID As Nullable(Of Int64), _
                   ByVal newLoyaltySchemeID As Int64, _
                   ByVal customerInformationID As Int64, _
                   ByVal quantity As Double, _
                   ByVal monetaryValue As Double, _
                   ByVal quantityBalance As Double, _
                   ByVal monetaryValueBalance As Double, _
                   ByVal transactionSummaryID As Nullable(Of Int64), _
                   ByVal dateCreated As DateTime, _
                   ByVal dateExpires As DateTime, _
                   ByVal dateUpdated As DateTime, _
                   ByVal active As Boolean, _
                   ByVal posTransactionID As Nullable(Of Int64), _
                   ByVal entityID As Nullable(Of Int64), _
                   ByVal reason As String, _
                   ByVal exceptionPointsMultiplier As Double, _
                   ByVal benefitPointsMultiplier As Double, _
                   ByVal benefitPointsAdded As Double, _
                   ByVal flags As Short, _
                   ByVal addedByUserID As Int64, _
                   ByVal addedByAgentID As String)
        _newLoyaltySchemeBalanceID = newLoyaltySchemeBalanceID
        _newLoyaltySchemeID = newLoyaltySchemeID
        _customerInformationID = customerInformationID
        _quantity = quantity
        _monetaryValue = monetaryValue
        _quantityBalance = quantityBalance
        _monetaryValueBalance = monetaryValueBalance
        _transactionSummaryID = transactionSummaryID
        _dateCreated = dateCreated
        _dateExpires = dateExpires
        _dateUpdated = dateUpdated
        _active = active
        _posTransactionID = posTransactionID
        _entityID = entityID
        _reason = reason
        _exceptionPointsMultiplier = exceptionPointsMultiplier
        _benefitPointsMultiplier = benefitPointsMultiplier
        _benefitPointsAdded = benefitPointsAdded
        _flags = flags
        _addedByUserID = addedByUserID
        _addedByAgentID = addedByAgentID

    End Sub

    ''' <summary>
    ''' Passes True, so the reader is closed after this one row is read. Code that walks several
    ''' rows must use the two-argument overload with False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each field is looked up by a column name equal to its property name. The third argument is
    ''' the sentinel default, matching Empty except for Reason and AddedByAgentID, which get Nothing
    ''' here but String.Empty in Empty. Fields are assigned directly, so no change events are
    ''' raised.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _newLoyaltySchemeBalanceID = DataHelper.TryGetValueFromReader(reader, "NewLoyaltySchemeBalanceID", CType(Nothing, Nullable(Of Int64)))
        _newLoyaltySchemeID = DataHelper.TryGetValueFromReader(reader, "NewLoyaltySchemeID", Int64.MinValue)
        _customerInformationID = DataHelper.TryGetValueFromReader(reader, "CustomerInformationID", Int64.MinValue)
        _quantity = DataHelper.TryGetValueFromReader(reader, "Quantity", Double.MinValue)
        _monetaryValue = DataHelper.TryGetValueFromReader(reader, "MonetaryValue", Double.MinValue)
        _quantityBalance = DataHelper.TryGetValueFromReader(reader, "QuantityBalance", Double.MinValue)
        _monetaryValueBalance = DataHelper.TryGetValueFromReader(reader, "MonetaryValueBalance", Double.MinValue)
        _transactionSummaryID = DataHelper.TryGetValueFromReader(reader, "TransactionSummaryID", CType(Nothing, Nullable(Of Int64)))
        _dateCreated = DataHelper.TryGetValueFromReader(reader, "DateCreated", MxConstants.DATETIME_NULL)
        _dateExpires = DataHelper.TryGetValueFromReader(reader, "DateExpires", MxConstants.DATETIME_NULL)
        _dateUpdated = DataHelper.TryGetValueFromReader(reader, "DateUpdated", MxConstants.DATETIME_NULL)
        _active = DataHelper.TryGetValueFromReader(reader, "Active", False)
        _posTransactionID = DataHelper.TryGetValueFromReader(reader, "PosTransactionID", CType(Nothing, Nullable(Of Int64)))
        _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", CType(Nothing, Nullable(Of Int64)))
        _reason = DataHelper.TryGetValueFromReader(reader, "Reason", CType(Nothing, String))
        _exceptionPointsMultiplier = DataHelper.TryGetValueFromReader(reader, "ExceptionPointsMultiplier", Double.MinValue)
        _benefitPointsMultiplier = DataHelper.TryGetValueFromReader(reader, "BenefitPointsMultiplier", Double.MinValue)
        _benefitPointsAdded = DataHelper.TryGetValueFromReader(reader, "BenefitPointsAdded", Double.MinValue)
        _flags = DataHelper.TryGetValueFromReader(reader, "Flags", Short.MinValue)
        _addedByUserID = DataHelper.TryGetValueFromReader(reader, "AddedByUserID", Int64.MinValue)
        _addedByAgentID = DataHelper.TryGetValueFromReader(reader, "AddedByAgentID", CType(Nothing, String))

        ' Closing happens only after all columns have been read. With False, the caller keeps
        ' ownership of the reader and must close it.
        If closeAfterRead = True Then reader.Close()

    End Sub

    ''' <summary>
    ''' Uses the same keys that Items produces, so a Dictionary(Of String, Object) taken from Items
    ''' can be passed in. Unlike the reader constructor, the two string fields default to
    ''' String.Empty here, matching Empty.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _newLoyaltySchemeBalanceID = DataHelper.TryGetValueFromDictionary(dictionary, "NewLoyaltySchemeBalanceID", CType(Nothing, Nullable(Of Int64)))
        _newLoyaltySchemeID = DataHelper.TryGetValueFromDictionary(dictionary, "NewLoyaltySchemeID", Int64.MinValue)
        _customerInformationID = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerInformationID", Int64.MinValue)
        _quantity = DataHelper.TryGetValueFromDictionary(dictionary, "Quantity", Double.MinValue)
        _monetaryValue = DataHelper.TryGetValueFromDictionary(dictionary, "MonetaryValue", Double.MinValue)
        _quantityBalance = DataHelper.TryGetValueFromDictionary(dictionary, "QuantityBalance", Double.MinValue)
        _monetaryValueBalance = DataHelper.TryGetValueFromDictionary(dictionary, "MonetaryValueBalance", Double.MinValue)
        _transactionSummaryID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionSummaryID", CType(Nothing, Nullable(Of Int64)))
        _dateCreated = DataHelper.TryGetValueFromDictionary(dictionary, "DateCreated", MxConstants.DATETIME_NULL)
        _dateExpires = DataHelper.TryGetValueFromDictionary(dictionary, "DateExpires", MxConstants.DATETIME_NULL)
        _dateUpdated = DataHelper.TryGetValueFromDictionary(dictionary, "DateUpdated", MxConstants.DATETIME_NULL)
        _active = DataHelper.TryGetValueFromDictionary(dictionary, "Active", False)
        _posTransactionID = DataHelper.TryGetValueFromDictionary(dictionary, "PosTransactionID", CType(Nothing, Nullable(Of Int64)))
        _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", CType(Nothing, Nullable(Of Int64)))
        _reason = DataHelper.TryGetValueFromDictionary(dictionary, "Reason", String.Empty)
        _exceptionPointsMultiplier = DataHelper.TryGetValueFromDictionary(dictionary, "ExceptionPointsMultiplier", Double.MinValue)
        _benefitPointsMultiplier = DataHelper.TryGetValueFromDictionary(dictionary, "BenefitPointsMultiplier", Double.MinValue)
        _benefitPointsAdded = DataHelper.TryGetValueFromDictionary(dictionary, "BenefitPointsAdded", Double.MinValue)
        _flags = DataHelper.TryGetValueFromDictionary(dictionary, "Flags", Short.MinValue)
        _addedByUserID = DataHelper.TryGetValueFromDictionary(dictionary, "AddedByUserID", Int64.MinValue)
        _addedByAgentID = DataHelper.TryGetValueFromDictionary(dictionary, "AddedByAgentID", String.Empty)

    End Sub

    ''' <summary>
    ''' Copies through the setters rather than the fields. Because the new instance starts at
    ''' language defaults, only source values that differ from those defaults raise
    ''' OnPropertyChanged. For example, a source Quantity of 0 raises nothing, while 2.5 raises
    ''' "Quantity". The first line dereferences source, so a Nothing source throws
    ''' NullReferenceException. All fields are value types or immutable strings, so the copy shares
    ''' no mutable state with the source.
    ''' </summary>
    Public Sub New(ByVal source As LoyaltySchemeCustomerBalanceClass)
        NewLoyaltySchemeBalanceID = source.NewLoyaltySchemeBalanceID
        NewLoyaltySchemeID = source.NewLoyaltySchemeID
        CustomerInformationID = source.CustomerInformationID
        Quantity = source.Quantity
        MonetaryValue = source.MonetaryValue
        QuantityBalance = source.QuantityBalance
        MonetaryValueBalance = source.MonetaryValueBalance
        TransactionSummaryID = source.TransactionSummaryID
        DateCreated = source.DateCreated
        DateExpires = source.DateExpires
        DateUpdated = source.DateUpdated
        Active = source.Active
        PosTransactionID = source.PosTransactionID
        EntityID = source.EntityID
        Reason = source.Reason
        ExceptionPointsMultiplier = source.ExceptionPointsMultiplier
        BenefitPointsMultiplier = source.BenefitPointsMultiplier
        BenefitPointsAdded = source.BenefitPointsAdded
        Flags = source.Flags
        AddedByUserID = source.AddedByUserID
        AddedByAgentID = source.AddedByAgentID

    End Sub

#End Region

#Region " IEntity Interface Impl "

    ''' <summary>
    ''' Returns the cached dictionary itself, keyed by property name. Edits a caller makes to it do
    ''' not reach the fields, and they last until the next setter change forces a rebuild.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The cache is rebuilt only when a setter has cleared it or it was never built. Values
            ' are boxed at build time, and a Nullable without a value is stored as Nothing.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("NewLoyaltySchemeBalanceID", _newLoyaltySchemeBalanceID)
                _items.Add("NewLoyaltySchemeID", _newLoyaltySchemeID)
                _items.Add("CustomerInformationID", _customerInformationID)
                _items.Add("Quantity", _quantity)
                _items.Add("MonetaryValue", _monetaryValue)
                _items.Add("QuantityBalance", _quantityBalance)
                _items.Add("MonetaryValueBalance", _monetaryValueBalance)
                _items.Add("TransactionSummaryID", _transactionSummaryID)
                _items.Add("DateCreated", _dateCreated)
                _items.Add("DateExpires", _dateExpires)
                _items.Add("DateUpdated", _dateUpdated)
                _items.Add("Active", _active)
                _items.Add("PosTransactionID", _posTransactionID)
                _items.Add("EntityID", _entityID)
                _items.Add("Reason", _reason)
                _items.Add("ExceptionPointsMultiplier", _exceptionPointsMultiplier)
                _items.Add("BenefitPointsMultiplier", _benefitPointsMultiplier)
                _items.Add("BenefitPointsAdded", _benefitPointsAdded)
                _items.Add("Flags", _flags)
                _items.Add("AddedByUserID", _addedByUserID)
                _items.Add("AddedByAgentID", _addedByAgentID)

            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Every caller receives the same instance. Any property changed on it is therefore seen by all
    ''' later users of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As LoyaltySchemeCustomerBalanceClass
        Get
            ' Built on first access only. The values are assigned through the setters, so those
            ' differing from the constructor defaults raise OnPropertyChanged during that first
            ' build.
            If _empty Is Nothing Then
                _empty = New LoyaltySchemeCustomerBalanceClass()
                With _empty
                    ' The new instance already holds Nothing here, so this and the other Nothing
                    ' assignments cause no change event.
                    .NewLoyaltySchemeBalanceID = Nothing
                    .NewLoyaltySchemeID = Int64.MinValue
                    .CustomerInformationID = Int64.MinValue
                    .Quantity = Double.MinValue
                    .MonetaryValue = Double.MinValue
                    .QuantityBalance = Double.MinValue
                    .MonetaryValueBalance = Double.MinValue
                    .TransactionSummaryID = Nothing
                    .DateCreated = MxConstants.DATETIME_NULL
                    .DateExpires = MxConstants.DATETIME_NULL
                    .DateUpdated = MxConstants.DATETIME_NULL
                    .Active = False
                    .PosTransactionID = Nothing
                    .EntityID = Nothing
                    .Reason = String.Empty
                    .ExceptionPointsMultiplier = Double.MinValue
                    .BenefitPointsMultiplier = Double.MinValue
                    .BenefitPointsAdded = Double.MinValue
                    .Flags = Short.MinValue
                    .AddedByUserID = Int64.MinValue
                    .AddedByAgentID = String.Empty

                End With
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " PropertyInformation "

    ''' <summary>
    ''' Builds a new collection by reflection on every call, in the same order as Items and the
    ''' constructors. Type.GetProperty returns Nothing for a name that matches no public property,
    ''' so renaming a property also requires updating its string here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfoCollection As PropertyInfoCollection = New PropertyInfoCollection()
        With GetType(LoyaltySchemeCustomerBalanceClass)
            propertyInfoCollection.Add(.GetProperty("NewLoyaltySchemeBalanceID"))
            propertyInfoCollection.Add(.GetProperty("NewLoyaltySchemeID"))
            propertyInfoCollection.Add(.GetProperty("CustomerInformationID"))
            propertyInfoCollection.Add(.GetProperty("Quantity"))
            propertyInfoCollection.Add(.GetProperty("MonetaryValue"))
            propertyInfoCollection.Add(.GetProperty("QuantityBalance"))
            propertyInfoCollection.Add(.GetProperty("MonetaryValueBalance"))
            propertyInfoCollection.Add(.GetProperty("TransactionSummaryID"))
            propertyInfoCollection.Add(.GetProperty("DateCreated"))
            propertyInfoCollection.Add(.GetProperty("DateExpires"))
            propertyInfoCollection.Add(.GetProperty("DateUpdated"))
            propertyInfoCollection.Add(.GetProperty("Active"))
            propertyInfoCollection.Add(.GetProperty("PosTransactionID"))
            propertyInfoCollection.Add(.GetProperty("EntityID"))
            propertyInfoCollection.Add(.GetProperty("Reason"))
            propertyInfoCollection.Add(.GetProperty("ExceptionPointsMultiplier"))
            propertyInfoCollection.Add(.GetProperty("BenefitPointsMultiplier"))
            propertyInfoCollection.Add(.GetProperty("BenefitPointsAdded"))
            propertyInfoCollection.Add(.GetProperty("Flags"))
            propertyInfoCollection.Add(.GetProperty("AddedByUserID"))
            propertyInfoCollection.Add(.GetProperty("AddedByAgentID"))

        End With
        Return propertyInfoCollection
    End Function

    ''' <summary>
    ''' Returns the same property list as PropertyInformation, freshly built on each call.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

#Region " Key() "

    ''' <summary>
    ''' Has no value for a record not yet saved and for Empty. It reads through the Overridable
    ''' property, so a subclass that overrides NewLoyaltySchemeBalanceID changes Key as well.
    ''' </summary>
    Public ReadOnly Property Key() As Nullable(Of Int64)
        Get
            Return Me.NewLoyaltySchemeBalanceID
        End Get
    End Property

#End Region

End Class

' Holds one cash-count record as a change-tracking entity: identifiers, amounts, custom values,
' names, flags and dates, plus a list of detail lines by denomination that is only created when
' first needed. An instance is filled in one of two ways. The long constructor takes every value
' as an argument. The other constructors read from a DataRow, an IDataReader or an IDictionary
' using the same column names, each passing a sentinel default such as Long.MinValue. After that,
' writes go through the property setters, which act only on a real change: they store the value,
' drop the cached Items dictionary and raise OnPropertyChanged with the property name. Items
' rebuilds a name-to-value snapshot on its next read, and PropertyInformation returns reflection
' metadata for the same 27 properties in the same order.
Imports System
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

''' <summary>
''' CashCount object for maintaining the CashCount table
''' </summary>
<Serializable()> _
Public Class CashCount
    Inherits EntityBase

#Region " Class Member Declarations "
    ''' <summary>
    ''' Detail lines of this count. The field stays Nothing until Details is first read. It is not
    ''' part of Items, PropertyInformation or any constructor, so loading a record never fills it;
    ''' it has to be populated separately.
    ''' </summary>
    Dim _details As CashCountDetailList
    ''' <summary>
    ''' The private fields from here on back the public properties one to one. DebuggerBrowsable
    ''' Never hides them from the debugger's variable windows, so only the property values show
    ''' there. The constructors write these fields directly, which skips change notification.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionCashCountID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _total As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _amountToCompare As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _variance As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _registers As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _custom1 As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _custom2 As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _custom3 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _custom4 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _custom5 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _custom6 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _custom7 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _timeStamp As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clerkName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _used As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _managerID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _displayName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _varianceReason As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _managerAuthorisationOverride As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _custom8 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _excludeTotalCustom1 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _compareAmountDetail1 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _compareAmountDetail2 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _compareAmountDetail3 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _businessDay As DateTime
    ''' <summary>
    ''' Cache behind the shared Empty property. It is a single instance for the whole type, built on
    ''' the first call to Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As CashCount
    ''' <summary>
    ''' Snapshot used by Items. Every setter resets it to Nothing when its value really changes, so
    ''' Items never hands out values older than the last change made through a property.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region " ICashCount Members "
    ''' <summary>
    ''' The getter creates an empty CashCountDetailList on first access and again whenever the
    ''' setter has stored Nothing, so callers never get Nothing back. The setter raises no
    ''' OnPropertyChanged and leaves _items alone, since Details is not part of the Items snapshot.
    ''' </summary>
    Public Property Details() As CashCountDetailList
        Get
            If _details Is Nothing Then _details = New CashCountDetailList
            Return _details
        End Get
        Set(ByVal value As CashCountDetailList)
            _details = value
        End Set
    End Property

    ''' <summary>
    ''' Merges the other count's detail lines into this one through
    ''' CashCountDetailList.AddByDenomination. Reading Details on both instances creates either list
    ''' if it is missing. Passing Nothing as count throws a NullReferenceException when
    ''' count.Details is read.
    ''' </summary>
    Public Sub AddDetailsByDenomination(ByVal count As CashCount)
        Details.AddByDenomination(count.Details)
    End Sub

    ''' <summary>
    ''' Every scalar setter in this region follows the same pattern: store, clear the cache, notify,
    ''' and only when the value really differs. Example: if the ID is 5 and 5 is assigned again,
    ''' nothing happens; assigning 7 stores 7, clears _items and raises the event once.
    ''' </summary>
    Public Overridable Property TransactionCashCountID() As Long
        Set(ByVal value As Long)
            ' AndAlso binds tighter than OrElse, so this reads as (old Nothing and new set) or
            ' (new set and different) or (new Nothing and old set). For a Long, CObj boxes the
            ' value and is never Nothing, so the first and third terms are always False and only
            ' the Equals test decides.
            If CObj(_transactionCashCountID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _transactionCashCountID.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_transactionCashCountID) IsNot Nothing) Then
                _transactionCashCountID = value
                ' The cached Items snapshot holds boxed copies taken when it was built; clearing
                ' it here makes the next Items read rebuild it with the new value.
                _items = Nothing
                ' The field is assigned and the cache cleared before the event is raised, so a
                ' handler that reads this property or Items already sees the new value.
                OnPropertyChanged("TransactionCashCountID")
            End If
        End Set
        Get
            Return _transactionCashCountID
        End Get
    End Property

    Public Overridable Property EntityID() As Long
        Set(ByVal value As Long)
            If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
        Get
            Return _entityID
        End Get
    End Property

    ''' <summary>
    ''' Total is a Double, and Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0.
    ''' Assigning NaN a second time therefore raises no event, and switching only the sign of zero
    ''' is ignored.
    ''' </summary>
    Public Overridable Property Total() As Double
        Set(ByVal value As Double)
            If CObj(_total) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _total.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_total) IsNot Nothing) Then
                _total = value
                _items = Nothing
                OnPropertyChanged("Total")
            End If
        End Set
        Get
            Return _total
        End Get
    End Property

    Public Overridable Property AmountToCompare() As Double
        Set(ByVal value As Double)
            If CObj(_amountToCompare) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _amountToCompare.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_amountToCompare) IsNot Nothing) Then
                _amountToCompare = value
                _items = Nothing
                OnPropertyChanged("AmountToCompare")
            End If
        End Set
        Get
            Return _amountToCompare
        End Get
    End Property

    Public Overridable Property Variance() As Double
        Set(ByVal value As Double)
            If CObj(_variance) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _variance.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_variance) IsNot Nothing) Then
                _variance = value
                _items = Nothing
                OnPropertyChanged("Variance")
            End If
        End Set
        Get
            Return _variance
        End Get
    End Property

    Public Overridable Property Registers() As Double
        Set(ByVal value As Double)
            If CObj(_registers) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _registers.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_registers) IsNot Nothing) Then
                _registers = value
                _items = Nothing
                OnPropertyChanged("Registers")
            End If
        End Set
        Get
            Return _registers
        End Get
    End Property

    ''' <summary>
    ''' Custom1 and Custom2 are Double while Custom3 onward are Decimal. Items boxes each value with
    ''' its own type, so unboxing Items("Custom1") as Decimal throws an InvalidCastException.
    ''' </summary>
    Public Overridable Property Custom1() As Double
        Set(ByVal value As Double)
            If CObj(_custom1) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _custom1.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_custom1) IsNot Nothing) Then
                _custom1 = value
                _items = Nothing
                OnPropertyChanged("Custom1")
            End If
        End Set
        Get
            Return _custom1
        End Get
    End Property

    Public Overridable Property Custom2() As Double
        Set(ByVal value As Double)
            If CObj(_custom2) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _custom2.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_custom2) IsNot Nothing) Then
                _custom2 = value
                _items = Nothing
                OnPropertyChanged("Custom2")
            End If
        End Set
        Get
            Return _custom2
        End Get
    End Property

    ''' <summary>
    ''' Decimal.Equals compares numeric value, not scale. If Custom3 holds 1.0 and 1.00 is assigned,
    ''' no event fires and the stored value keeps its old scale.
    ''' </summary>
    Public Overridable Property Custom3() As Decimal
        Set(ByVal value As Decimal)
            If CObj(_custom3) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _custom3.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_custom3) IsNot Nothing) Then
                _custom3 = value
                _items = Nothing
                OnPropertyChanged("Custom3")
            End If
        End Set
        Get
            Return _custom3
        End Get
    End Property

    Public Overridable Property Custom4() As Decimal
        Set(ByVal value As Decimal)
            If CObj(_custom4) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _custom4.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_custom4) IsNot Nothing) Then
                _custom4 = value
                _items = Nothing
                OnPropertyChanged("Custom4")
            End If
        End Set
        Get
            Return _custom4
        End Get
    End Property

    Public Overridable Property Custom5() As Decimal
        Set(ByVal value As Decimal)
            If CObj(_custom5) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _custom5.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_custom5) IsNot Nothing) Then
                _custom5 = value
                _items = Nothing
                OnPropertyChanged("Custom5")
            End If
        End Set
        Get
            Return _custom5
        End Get
    End Property

    Public Overridable Property Custom6() As Decimal
        Set(ByVal value As Decimal)
            If CObj(_custom6) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _custom6.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_custom6) IsNot Nothing) Then
                _custom6 = value
                _items = Nothing
                OnPropertyChanged("Custom6")
            End If
        End Set
        Get
            Return _custom6
        End Get
    End Property

    Public Overridable Property Custom7() As Decimal
        Set(ByVal value As Decimal)
            If CObj(_custom7) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _custom7.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_custom7) IsNot Nothing) Then
                _custom7 = value
                _items = Nothing
                OnPropertyChanged("Custom7")
            End If
        End Set
        Get
            Return _custom7
        End Get
    End Property

    ''' <summary>
    ''' DateTime.Equals compares ticks only. Assigning the same instant with a different Kind is not
    ''' treated as a change, and the old Kind is kept.
    ''' </summary>
    Public Overridable Property TimeStamp() As DateTime
        Set(ByVal value As DateTime)
            If CObj(_timeStamp) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _timeStamp.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_timeStamp) IsNot Nothing) Then
                _timeStamp = value
                _items = Nothing
                OnPropertyChanged("TimeStamp")
            End If
        End Set
        Get
            Return _timeStamp
        End Get
    End Property

    ''' <summary>
    ''' Reference-type setter, where the null checks matter. Old Nothing and new "abc" matches the
    ''' first term, which short-circuits before _clerkName.Equals could be called on Nothing. Both
    ''' Nothing matches no term. Old "abc" and new "ABC" fires, because String.Equals is ordinal and
    ''' case-sensitive. A non-null old value and new Nothing matches the last term.
    ''' </summary>
    Public Overridable Property ClerkName() As String
        Set(ByVal value As String)
            If _clerkName Is Nothing AndAlso value IsNot Nothing OrElse _
               (value IsNot Nothing AndAlso Not _clerkName.Equals(value) _
               OrElse value Is Nothing AndAlso _clerkName IsNot Nothing) Then
                _clerkName = value
                _items = Nothing
                OnPropertyChanged("ClerkName")
            End If
        End Set
        Get
            Return _clerkName
        End Get
    End Property

    ''' <summary>
    ''' A Boolean backing field starts as False, so the first assignment of False to a new instance
    ''' raises no event.
    ''' </summary>
    Public Overridable Property Used() As Boolean
        Set(ByVal value As Boolean)
            If CObj(_used) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _used.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_used) IsNot Nothing) Then
                _used = value
                _items = Nothing
                OnPropertyChanged("Used")
            End If
        End Set
        Get
            Return _used
        End Get
    End Property

    Public Overridable Property UserID() As Long
        Set(ByVal value As Long)
            If CObj(_userID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _userID.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_userID) IsNot Nothing) Then
                _userID = value
                _items = Nothing
                OnPropertyChanged("UserID")
            End If
        End Set
        Get
            Return _userID
        End Get
    End Property

    Public Overridable Property ManagerID() As Long
        Set(ByVal value As Long)
            If CObj(_managerID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _managerID.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_managerID) IsNot Nothing) Then
                _managerID = value
                _items = Nothing
                OnPropertyChanged("ManagerID")
            End If
        End Set
        Get
            Return _managerID
        End Get
    End Property

    ''' <summary>
    ''' Same null-safe string comparison as ClerkName: an empty string and Nothing count as
    ''' different values, so switching between them fires the event.
    ''' </summary>
    Public Overridable Property DisplayName() As String
        Set(ByVal value As String)
            If _displayName Is Nothing AndAlso value IsNot Nothing OrElse _
               (value IsNot Nothing AndAlso Not _displayName.Equals(value) _
               OrElse value Is Nothing AndAlso _displayName IsNot Nothing) Then
                _displayName = value
                _items = Nothing
                OnPropertyChanged("DisplayName")
            End If
        End Set
        Get
            Return _displayName
        End Get
    End Property

    ''' <summary>
    ''' Same rule as ClerkName. A value loaded from a row or reader with the default Nothing differs
    ''' from Empty's String.Empty, and assigning either one over the other raises the event.
    ''' </summary>
    Public Overridable Property VarianceReason() As String
        Set(ByVal value As String)
            If _varianceReason Is Nothing AndAlso value IsNot Nothing OrElse _
               (value IsNot Nothing AndAlso Not _varianceReason.Equals(value) _
               OrElse value Is Nothing AndAlso _varianceReason IsNot Nothing) Then
                _varianceReason = value
                _items = Nothing
                OnPropertyChanged("VarianceReason")
            End If
        End Set
        Get
            Return _varianceReason
        End Get
    End Property

    ''' <summary>
    ''' Empty assigns False here, which equals the field's default, so building Empty raises no
    ''' event for this property.
    ''' </summary>
    Public Overridable Property ManagerAuthorisationOverride() As Boolean
        Set(ByVal value As Boolean)
            If CObj(_managerAuthorisationOverride) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _managerAuthorisationOverride.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_managerAuthorisationOverride) IsNot Nothing) Then
                _managerAuthorisationOverride = value
                _items = Nothing
                OnPropertyChanged("ManagerAuthorisationOverride")
            End If
        End Set
        Get
            Return _managerAuthorisationOverride
        End Get
    End Property

    ''' <summary>
    ''' Custom8 is declared after the Custom1 to Custom7 group but follows the same Decimal setter
    ''' rule as Custom3.
    ''' </summary>
    Public Overridable Property Custom8() As Decimal
        Set(ByVal value As Decimal)
            If CObj(_custom8) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _custom8.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_custom8) IsNot Nothing) Then
                _custom8 = value
                _items = Nothing
                OnPropertyChanged("Custom8")
            End If
        End Set
        Get
            Return _custom8
        End Get
    End Property

    ''' <summary>
    ''' Decimal like Custom3. Its position after Custom8 is the same in the constructors, Items and
    ''' PropertyInformation.
    ''' </summary>
    Public Overridable Property ExcludeTotalCustom1() As Decimal
        Set(ByVal value As Decimal)
            If CObj(_excludeTotalCustom1) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _excludeTotalCustom1.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_excludeTotalCustom1) IsNot Nothing) Then
                _excludeTotalCustom1 = value
                _items = Nothing
                OnPropertyChanged("ExcludeTotalCustom1")
            End If
        End Set
        Get
            Return _excludeTotalCustom1
        End Get
    End Property

    ''' <summary>
    ''' The three CompareAmountDetail properties are Decimal, while AmountToCompare is Double, so
    ''' arithmetic mixing them needs an explicit conversion.
    ''' </summary>
    Public Overridable Property CompareAmountDetail1() As Decimal
        Set(ByVal value As Decimal)
            If CObj(_compareAmountDetail1) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _compareAmountDetail1.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_compareAmountDetail1) IsNot Nothing) Then
                _compareAmountDetail1 = value
                _items = Nothing
                OnPropertyChanged("CompareAmountDetail1")
            End If
        End Set
        Get
            Return _compareAmountDetail1
        End Get
    End Property

    Public Overridable Property CompareAmountDetail2() As Decimal
        Set(ByVal value As Decimal)
            If CObj(_compareAmountDetail2) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _compareAmountDetail2.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_compareAmountDetail2) IsNot Nothing) Then
                _compareAmountDetail2 = value
                _items = Nothing
                OnPropertyChanged("CompareAmountDetail2")
            End If
        End Set
        Get
            Return _compareAmountDetail2
        End Get
    End Property

    Public Overridable Property CompareAmountDetail3() As Decimal
        Set(ByVal value As Decimal)
            If CObj(_compareAmountDetail3) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _compareAmountDetail3.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_compareAmountDetail3) IsNot Nothing) Then
                _compareAmountDetail3 = value
                _items = Nothing
                OnPropertyChanged("CompareAmountDetail3")
            End If
        End Set
        Get
            Return _compareAmountDetail3
        End Get
    End Property

    ''' <summary>
    ''' Last property in every ordered list in this class: the constructor arguments, the row,
    ''' reader and dictionary mappings, Items and PropertyInformation. A new property has to be
    ''' added to each of those lists.
    ''' </summary>
    Public Overridable Property BusinessDay() As DateTime
        Set(ByVal value As DateTime)
            If CObj(_businessDay) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _businessDay.Equals(value) _
               OrElse CObj(value) Is Nothing AndAlso CObj(_businessDay) IsNot Nothing) Then
                _businessDay = value
                _items = Nothing
                OnPropertyChanged("BusinessDay")
            End If
        End Set
        Get
            Return _businessDay
        End Get
    End Property

#End Region

#Region " Class Construction "
    ''' <summary>
    ''' Leaves every field at its type default: 0, Nothing, False, or DateTime.MinValue for the
    ''' dates. These defaults differ from Empty's sentinels; for example, EntityID is 0 here, not
    ''' Long.MinValue.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly instead of going through the setters, so no OnPropertyChanged is
    ''' raised and _items stays Nothing until Items is first read. The argument order matches the
    ''' Items order, and Details is not set.
    ''' </summary>
    Public Sub New(ByVal transactionCashCountID As Long, ByVal entityID As Long, ByVal total As Double, ByVal amountToCompare As Double, ByVal variance As Double, ByVal registers As Double, ByVal custom1 As Double, ByVal custom2 As Double, ByVal custom3 As Decimal, ByVal custom4 As Decimal, ByVal custom5 As Decimal, ByVal custom6 As Decimal, ByVal custom7 As Decimal, ByVal timeStamp As DateTime, ByVal clerkName As String, ByVal used As Boolean, ByVal userID As Long, ByVal managerID As Long, ByVal displayName As String, ByVal varianceReason As String, ByVal managerAuthorisationOverride As Boolean, ByVal custom8 As Decimal, ByVal excludeTotalCustom1 As Decimal, ByVal compareAmountDetail1 As Decimal, ByVal compareAmountDetail2 As Decimal, ByVal compareAmountDetail3 As Decimal, ByVal businessDay As DateTime)
        MyBase.New()
        Me._transactionCashCountID = transactionCashCountID
        Me._entityID = entityID
        Me._total = total
        Me._amountToCompare = amountToCompare
        Me._variance = variance
        Me._registers = registers
        Me._custom1 = custom1
        Me._custom2 = custom2
        Me._custom3 = custom3
        Me._custom4 = custom4
        Me._custom5 = custom5
        Me._custom6 = custom6
        Me._custom7 = custom7
        Me._timeStamp = timeStamp
        Me._clerkName = clerkName
        Me._used = used
        Me._userID = userID
        Me._managerID = managerID
        Me._displayName = displayName
        Me._varianceReason = varianceReason
        Me._managerAuthorisationOverride = managerAuthorisationOverride
        Me._custom8 = custom8
        Me._excludeTotalCustom1 = excludeTotalCustom1
        Me._compareAmountDetail1 = compareAmountDetail1
        Me._compareAmountDetail2 = compareAmountDetail2
        Me._compareAmountDetail3 = compareAmountDetail3
        Me._businessDay = businessDay
    End Sub

    ''' <summary>
    ''' Maps each column of the DataRow by name onto its field. A VB constructor with no explicit
    ''' base call calls the base parameterless constructor implicitly, so this behaves the same as
    ''' the constructors that call MyBase.New.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        Me._transactionCashCountID = DataHelper.TryGetValueFromRow(Of Long)(row, "TransactionCashCountID", Long.MinValue)
        Me._entityID = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
        Me._total = DataHelper.TryGetValueFromRow(Of Double)(row, "Total", Double.MinValue)
        Me._amountToCompare = DataHelper.TryGetValueFromRow(Of Double)(row, "AmountToCompare", Double.MinValue)
        Me._variance = DataHelper.TryGetValueFromRow(Of Double)(row, "Variance", Double.MinValue)
        Me._registers = DataHelper.TryGetValueFromRow(Of Double)(row, "Registers", Double.MinValue)
        Me._custom1 = DataHelper.TryGetValueFromRow(Of Double)(row, "Custom1", Double.MinValue)
        Me._custom2 = DataHelper.TryGetValueFromRow(Of Double)(row, "Custom2", Double.MinValue)
        Me._custom3 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Custom3", Decimal.MinValue)
        Me._custom4 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Custom4", Decimal.MinValue)
        Me._custom5 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Custom5", Decimal.MinValue)
        Me._custom6 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Custom6", Decimal.MinValue)
        Me._custom7 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Custom7", Decimal.MinValue)
        ' Both dates use MxConstants.DATETIME_NULL, the same sentinel that Empty assigns, so a
        ' missing date here compares equal to Empty's date.
        Me._timeStamp = DataHelper.TryGetValueFromRow(Of DateTime)(row, "TimeStamp", MxConstants.DATETIME_NULL)
        ' String columns use Nothing as their default here and in the reader constructor. The
        ' dictionary constructor and Empty use String.Empty instead.
        Me._clerkName = DataHelper.TryGetValueFromRow(Of String)(row, "ClerkName", Nothing)
        Me._used = DataHelper.TryGetValueFromRow(Of Boolean)(row, "Used", False)
        Me._userID = DataHelper.TryGetValueFromRow(Of Long)(row, "UserID", Long.MinValue)
        Me._managerID = DataHelper.TryGetValueFromRow(Of Long)(row, "ManagerID", Long.MinValue)
        Me._displayName = DataHelper.TryGetValueFromRow(Of String)(row, "DisplayName", Nothing)
        Me._varianceReason = DataHelper.TryGetValueFromRow(Of String)(row, "VarianceReason", Nothing)
        Me._managerAuthorisationOverride = DataHelper.TryGetValueFromRow(Of Boolean)(row, "ManagerAuthorisationOverride", False)
        Me._custom8 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Custom8", Decimal.MinValue)
        Me._excludeTotalCustom1 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ExcludeTotalCustom1", Decimal.MinValue)
        Me._compareAmountDetail1 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CompareAmountDetail1", Decimal.MinValue)
        Me._compareAmountDetail2 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CompareAmountDetail2", Decimal.MinValue)
        Me._compareAmountDetail3 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CompareAmountDetail3", Decimal.MinValue)
        Me._businessDay = DataHelper.TryGetValueFromRow(Of DateTime)(row, "BusinessDay", MxConstants.DATETIME_NULL)
    End Sub

    ''' <summary>
    ''' Closes the reader after reading one record. Code that loops over several rows must call the
    ''' two-argument overload with False instead.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads field values from the record the reader is currently on, so the caller must already
    ''' have advanced it with Read. With closeAfterRead False, the caller keeps ownership of the
    ''' reader and can move on to the next row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me._transactionCashCountID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionCashCountID", Long.MinValue)
        Me._entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        Me._total = DataHelper.TryGetValueFromReader(Of Double)(reader, "Total", Double.MinValue)
        Me._amountToCompare = DataHelper.TryGetValueFromReader(Of Double)(reader, "AmountToCompare", Double.MinValue)
        Me._variance = DataHelper.TryGetValueFromReader(Of Double)(reader, "Variance", Double.MinValue)
        Me._registers = DataHelper.TryGetValueFromReader(Of Double)(reader, "Registers", Double.MinValue)
        Me._custom1 = DataHelper.TryGetValueFromReader(Of Double)(reader, "Custom1", Double.MinValue)
        Me._custom2 = DataHelper.TryGetValueFromReader(Of Double)(reader, "Custom2", Double.MinValue)
        Me._custom3 = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Custom3", Decimal.MinValue)
        Me._custom4 = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Custom4", Decimal.MinValue)
        Me._custom5 = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Custom5", Decimal.MinValue)
        Me._custom6 = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Custom6", Decimal.MinValue)
        Me._custom7 = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Custom7", Decimal.MinValue)
        Me._timeStamp = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TimeStamp", MxConstants.DATETIME_NULL)
        Me._clerkName = DataHelper.TryGetValueFromReader(Of String)(reader, "ClerkName", Nothing)
        Me._used = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Used", False)
        Me._userID = DataHelper.TryGetValueFromReader(Of Long)(reader, "UserID", Long.MinValue)
        Me._managerID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ManagerID", Long.MinValue)
        Me._displayName = DataHelper.TryGetValueFromReader(Of String)(reader, "DisplayName", Nothing)
        Me._varianceReason = DataHelper.TryGetValueFromReader(Of String)(reader, "VarianceReason", Nothing)
        Me._managerAuthorisationOverride = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ManagerAuthorisationOverride", False)
        Me._custom8 = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Custom8", Decimal.MinValue)
        Me._excludeTotalCustom1 = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ExcludeTotalCustom1", Decimal.MinValue)
        Me._compareAmountDetail1 = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CompareAmountDetail1", Decimal.MinValue)
        Me._compareAmountDetail2 = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CompareAmountDetail2", Decimal.MinValue)
        Me._compareAmountDetail3 = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CompareAmountDetail3", Decimal.MinValue)
        Me._businessDay = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "BusinessDay", MxConstants.DATETIME_NULL)
        ' Close runs only after every field has been read. If any read throws, this line is not
        ' reached and the reader is left open for the caller to dispose.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same key names as Items, and Items is a Dictionary(Of String, Object), which
    ''' implements IDictionary. Another instance's Items snapshot can therefore be passed here.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._transactionCashCountID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionCashCountID", Long.MinValue)
        Me._entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        Me._total = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Total", Double.MinValue)
        Me._amountToCompare = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "AmountToCompare", Double.MinValue)
        Me._variance = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Variance", Double.MinValue)
        Me._registers = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Registers", Double.MinValue)
        Me._custom1 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Custom1", Double.MinValue)
        Me._custom2 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Custom2", Double.MinValue)
        Me._custom3 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Custom3", Decimal.MinValue)
        Me._custom4 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Custom4", Decimal.MinValue)
        Me._custom5 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Custom5", Decimal.MinValue)
        Me._custom6 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Custom6", Decimal.MinValue)
        Me._custom7 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Custom7", Decimal.MinValue)
        Me._timeStamp = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TimeStamp", MxConstants.DATETIME_NULL)
        ' String keys default to String.Empty here, matching Empty rather than the row and reader
        ' constructors.
        Me._clerkName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ClerkName", String.Empty)
        Me._used = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Used", False)
        Me._userID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "UserID", Long.MinValue)
        Me._managerID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ManagerID", Long.MinValue)
        Me._displayName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DisplayName", String.Empty)
        Me._varianceReason = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VarianceReason", String.Empty)
        Me._managerAuthorisationOverride = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ManagerAuthorisationOverride", False)
        Me._custom8 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Custom8", Decimal.MinValue)
        Me._excludeTotalCustom1 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ExcludeTotalCustom1", Decimal.MinValue)
        Me._compareAmountDetail1 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CompareAmountDetail1", Decimal.MinValue)
        Me._compareAmountDetail2 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CompareAmountDetail2", Decimal.MinValue)
        Me._compareAmountDetail3 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CompareAmountDetail3", Decimal.MinValue)
        Me._businessDay = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
    End Sub

#End Region

#Region " Base Overrides "

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from writing this derived view; the serialized form comes from
    ''' the individual properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Builds the dictionary only when the cache is Nothing, which is true after
            ' construction or after any setter's real change. Values are boxed when the dictionary
            ' is built. Editing the returned dictionary does not change the fields, and such edits
            ' remain visible until the next real property change drops the cache.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TransactionCashCountID", Me._transactionCashCountID)
                _items.Add("EntityID", Me._entityID)
                _items.Add("Total", Me._total)
                _items.Add("AmountToCompare", Me._amountToCompare)
                _items.Add("Variance", Me._variance)
                _items.Add("Registers", Me._registers)
                _items.Add("Custom1", Me._custom1)
                _items.Add("Custom2", Me._custom2)
                _items.Add("Custom3", Me._custom3)
                _items.Add("Custom4", Me._custom4)
                _items.Add("Custom5", Me._custom5)
                _items.Add("Custom6", Me._custom6)
                _items.Add("Custom7", Me._custom7)
                _items.Add("TimeStamp", Me._timeStamp)
                _items.Add("ClerkName", Me._clerkName)
                _items.Add("Used", Me._used)
                _items.Add("UserID", Me._userID)
                _items.Add("ManagerID", Me._managerID)
                _items.Add("DisplayName", Me._displayName)
                _items.Add("VarianceReason", Me._varianceReason)
                _items.Add("ManagerAuthorisationOverride", Me._managerAuthorisationOverride)
                _items.Add("Custom8", Me._custom8)
                _items.Add("ExcludeTotalCustom1", Me._excludeTotalCustom1)
                _items.Add("CompareAmountDetail1", Me._compareAmountDetail1)
                _items.Add("CompareAmountDetail2", Me._compareAmountDetail2)
                _items.Add("CompareAmountDetail3", Me._compareAmountDetail3)
                _items.Add("BusinessDay", Me._businessDay)
            End If
            ' Returns the cached instance itself, not a copy, so every caller between two property
            ' changes shares the same dictionary.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides any base member named Empty, so which instance a call gets depends on the type
    ''' named in the call. CashCount.Empty returns this sentinel.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Empty() As CashCount
        Get
            ' Builds the sentinel on the first call only.
            If _empty Is Nothing Then
                Dim emptyInstance As New CashCount
                ' The values are assigned through the setters, so each assignment that differs
                ' from the field default raises OnPropertyChanged on the new instance. Example:
                ' EntityID goes from 0 to Long.MinValue and fires, while Used stays False and does
                ' not.
                With emptyInstance
                    .TransactionCashCountID = Long.MinValue
                    .EntityID = Long.MinValue
                    .Total = Double.MinValue
                    .AmountToCompare = Double.MinValue
                    .Variance = Double.MinValue
                    .Registers = Double.MinValue
                    .Custom1 = Double.MinValue
                    .Custom2 = Double.MinValue
                    .Custom3 = Decimal.MinValue
                    .Custom4 = Decimal.MinValue
                    .Custom5 = Decimal.MinValue
                    .Custom6 = Decimal.MinValue
                    .Custom7 = Decimal.MinValue
                    .TimeStamp = MxConstants.DATETIME_NULL
                    ' ClerkName goes from Nothing to String.Empty, which matches the setter's
                    ' first term, so the event fires and the stored value is String.Empty rather
                    ' than Nothing.
                    .ClerkName = String.Empty
                    .Used = False
                    .UserID = Long.MinValue
                    .ManagerID = Long.MinValue
                    .DisplayName = String.Empty
                    .VarianceReason = String.Empty
                    .ManagerAuthorisationOverride = False
                    .Custom8 = Decimal.MinValue
                    .ExcludeTotalCustom1 = Decimal.MinValue
                    .CompareAmountDetail1 = Decimal.MinValue
                    .CompareAmountDetail2 = Decimal.MinValue
                    .CompareAmountDetail3 = Decimal.MinValue
                    .BusinessDay = MxConstants.DATETIME_NULL
                End With
                ' The instance is cached only after every value has been set. If a setter throws,
                ' _empty stays Nothing and the next call builds it again.
                _empty = emptyInstance
            End If
            ' Every call returns the same instance, so a change made to it by one caller is seen
            ' by every later caller.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call, in the same order as Items. Type.GetProperty returns
    ''' Nothing for a name that matches no public property, so renaming a property without updating
    ''' its string here adds Nothing to the list.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        Dim retVal As New PropertyInfoCollection
        ' GetType(CashCount) is fixed, so the result describes only this class's properties even
        ' when called through a derived type.
        Dim t As Type = GetType(CashCount)
        retVal.Add(t.GetProperty("TransactionCashCountID"))
        retVal.Add(t.GetProperty("EntityID"))
        retVal.Add(t.GetProperty("Total"))
        retVal.Add(t.GetProperty("AmountToCompare"))
        retVal.Add(t.GetProperty("Variance"))
        retVal.Add(t.GetProperty("Registers"))
        retVal.Add(t.GetProperty("Custom1"))
        retVal.Add(t.GetProperty("Custom2"))
        retVal.Add(t.GetProperty("Custom3"))
        retVal.Add(t.GetProperty("Custom4"))
        retVal.Add(t.GetProperty("Custom5"))
        retVal.Add(t.GetProperty("Custom6"))
        retVal.Add(t.GetProperty("Custom7"))
        retVal.Add(t.GetProperty("TimeStamp"))
        retVal.Add(t.GetProperty("ClerkName"))
        retVal.Add(t.GetProperty("Used"))
        retVal.Add(t.GetProperty("UserID"))
        retVal.Add(t.GetProperty("ManagerID"))
        retVal.Add(t.GetProperty("DisplayName"))
        retVal.Add(t.GetProperty("VarianceReason"))
        retVal.Add(t.GetProperty("ManagerAuthorisationOverride"))
        retVal.Add(t.GetProperty("Custom8"))
        retVal.Add(t.GetProperty("ExcludeTotalCustom1"))
        retVal.Add(t.GetProperty("CompareAmountDetail1"))
        retVal.Add(t.GetProperty("CompareAmountDetail2"))
        retVal.Add(t.GetProperty("CompareAmountDetail3"))
        retVal.Add(t.GetProperty("BusinessDay"))
        Return retVal
    End Function

    ''' <summary>
    ''' Returns the same property list as PropertyInformation, because the reader constructor uses
    ''' the property names as its column names.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
        Return CashCount.PropertyInformation
    End Function

#End Region

End Class

' Holds one row of an inventory export as six text fields and twenty decimal quantity, value and
' cost fields, and turns that row into other shapes. A row is filled by one of the constructors:
' positional arguments, a data reader row, or a dictionary keyed by the same column names. Each
' property setter writes its field only when the value changes, then drops the cached name/value
' dictionary behind Items and raises a change notification, so Items rebuilds from current fields.
' Decimal.MinValue marks a decimal with no value, both in the loaders and in the shared Empty
' instance. PropertyInformation lists the twenty-six properties by reflection in the same order.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.ComponentModel
Imports System.Configuration
Imports System.Reflection
Imports System.Xml.Serialization

Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace DALSAVEX
    ''' <summary>
    ''' 	Auto Generated Class for ArtsInventoryExport entity.
    ''' </summary>
    <Serializable()> _
    Public Class ArtsInventoryExport
        Inherits EntityBase

#Region " Constructors "

        ''' <summary>
        ''' Leaves every string field Nothing and every decimal field zero, unlike Empty, which uses
        ''' String.Empty and Decimal.MinValue; the Empty property starts from this constructor and
        ''' then sets each value through its property.
        ''' </summary>
        Public Sub New()
            ' empty constructor.
        End Sub
        ''' <summary>
        ''' Takes the twenty-six values positionally in the same order as the properties, Items and
        ''' PropertyInformation. Since most parameters are Decimal, swapping two arguments such as a
        ''' quantity and its value still compiles and stores them crosswise.
        ''' </summary>
        Public Sub New( _
            ByVal reportItemType As String, _
            ByVal brand As String, _
            ByVal accountLedgerCode As String, _
            ByVal itemCode As String, _
            ByVal countCycle As String, _
            ByVal uOM As String, _
            ByVal standardCost As Decimal, _
            ByVal averageCost As Decimal, _
            ByVal beginningQty As Decimal, _
            ByVal beginningValue As Decimal, _
            ByVal invoiceQty As Decimal, _
            ByVal invoiceValue As Decimal, _
            ByVal endingQty As Decimal, _
            ByVal endingValue As Decimal, _
            ByVal actualUsageQty As Decimal, _
            ByVal actualUsageValue As Decimal, _
            ByVal theoreticalQty As Decimal, _
            ByVal theoreticalValue As Decimal, _
            ByVal wasteQty As Decimal, _
            ByVal wasteValue As Decimal, _
            ByVal restagedQty As Decimal, _
            ByVal restagedValue As Decimal, _
            ByVal buffetAdjustmentQty As Decimal, _
            ByVal buffetAdjustmentValue As Decimal, _
            ByVal idealUsageQty As Decimal, _
            ByVal idealUsageValue As Decimal)
            ' Fields are written directly, so no change notification is raised and no change test
            ' runs; _items is still Nothing here, so the first read of Items builds from these
            ' values.
            _reportItemType = reportItemType
            _brand = brand
            _accountLedgerCode = accountLedgerCode
            _itemCode = itemCode
            _countCycle = countCycle
            _uOM = uOM
            _standardCost = standardCost
            _averageCost = averageCost
            _beginningQty = beginningQty
            _beginningValue = beginningValue
            _invoiceQty = invoiceQty
            _invoiceValue = invoiceValue
            _endingQty = endingQty
            _endingValue = endingValue
            _actualUsageQty = actualUsageQty
            _actualUsageValue = actualUsageValue
            _theoreticalQty = theoreticalQty
            _theoreticalValue = theoreticalValue
            _wasteQty = wasteQty
            _wasteValue = wasteValue
            _restagedQty = restagedQty
            _restagedValue = restagedValue
            _buffetAdjustmentQty = buffetAdjustmentQty
            _buffetAdjustmentValue = buffetAdjustmentValue
            _idealUsageQty = idealUsageQty
            _idealUsageValue = idealUsageValue
        End Sub

        ''' <summary>
        ''' Delegates with closeAfterRead True, so the caller's reader is closed once the current
        ''' row is read; use the two-argument form when walking a multi-row result, or the reader
        ''' cannot be advanced to the next row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            ' constructor to load from a datareader.  This constructor does close
            ' the datareader.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads the current row only, so the caller must already have called Read and left the
        ''' reader on a row. Each column is requested by name with a fallback value, so the position
        ''' of a column in the query does not matter, only its name.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' constructor to load from a datareader.
            _reportItemType = reader.TryGetValueFromReader(Of String)("ReportItemType", Nothing)
            ' String columns from the reader fall back to Nothing, while the dictionary
            ' constructor falls back to String.Empty, so the same missing column yields different
            ' string values depending on the source.
            _brand = reader.TryGetValueFromReader(Of String)("Brand", Nothing)
            _accountLedgerCode = reader.TryGetValueFromReader(Of String)("AccountLedgerCode", Nothing)
            _itemCode = reader.TryGetValueFromReader(Of String)("ItemCode", Nothing)
            _countCycle = reader.TryGetValueFromReader(Of String)("CountCycle", Nothing)
            _uOM = reader.TryGetValueFromReader(Of String)("UOM", Nothing)
            ' Decimal columns fall back to Decimal.MinValue rather than zero, so a real zero stays
            ' distinguishable from an absent value. Sums over these fields must skip the marker:
            ' Decimal.MinValue plus 5 is a huge negative total, and Decimal.MinValue plus
            ' Decimal.MinValue throws an OverflowException.
            _standardCost = reader.TryGetValueFromReader(Of Decimal)("StandardCost", Decimal.MinValue)
            _averageCost = reader.TryGetValueFromReader(Of Decimal)("AverageCost", Decimal.MinValue)
            _beginningQty = reader.TryGetValueFromReader(Of Decimal)("BeginningQty", Decimal.MinValue)
            _beginningValue = reader.TryGetValueFromReader(Of Decimal)("BeginningValue", Decimal.MinValue)
            _invoiceQty = reader.TryGetValueFromReader(Of Decimal)("InvoiceQty", Decimal.MinValue)
            _invoiceValue = reader.TryGetValueFromReader(Of Decimal)("InvoiceValue", Decimal.MinValue)
            _endingQty = reader.TryGetValueFromReader(Of Decimal)("EndingQty", Decimal.MinValue)
            _endingValue = reader.TryGetValueFromReader(Of Decimal)("EndingValue", Decimal.MinValue)
            _actualUsageQty = reader.TryGetValueFromReader(Of Decimal)("ActualUsageQty", Decimal.MinValue)
            _actualUsageValue = reader.TryGetValueFromReader(Of Decimal)("ActualUsageValue", Decimal.MinValue)
            _theoreticalQty = reader.TryGetValueFromReader(Of Decimal)("TheoreticalQty", Decimal.MinValue)
            _theoreticalValue = reader.TryGetValueFromReader(Of Decimal)("TheoreticalValue", Decimal.MinValue)
            _wasteQty = reader.TryGetValueFromReader(Of Decimal)("WasteQty", Decimal.MinValue)
            _wasteValue = reader.TryGetValueFromReader(Of Decimal)("WasteValue", Decimal.MinValue)
            _restagedQty = reader.TryGetValueFromReader(Of Decimal)("RestagedQty", Decimal.MinValue)
            _restagedValue = reader.TryGetValueFromReader(Of Decimal)("RestagedValue", Decimal.MinValue)
            _buffetAdjustmentQty = reader.TryGetValueFromReader(Of Decimal)("BuffetAdjustmentQty", Decimal.MinValue)
            _buffetAdjustmentValue = reader.TryGetValueFromReader(Of Decimal)("BuffetAdjustmentValue", Decimal.MinValue)
            _idealUsageQty = reader.TryGetValueFromReader(Of Decimal)("IdealUsageQty", Decimal.MinValue)
            _idealUsageValue = reader.TryGetValueFromReader(Of Decimal)("IdealUsageValue", Decimal.MinValue)

            ' Closing here ends the reader for the caller as well; with False the reader stays
            ' open and still positioned on the same row for the caller to advance.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Loads from any IDictionary whose keys match the column names used by the reader
        ''' constructor and by Items, so a dictionary taken from another instance's Items supplies
        ''' exactly the keys looked up here.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' constructor to load from a dictionary
            _reportItemType = dictionary.TryGetValueFromDictionary(Of String)("ReportItemType", String.Empty)
            ' Missing strings become String.Empty here, which matches Empty but not the reader
            ' constructor's Nothing.
            _brand = dictionary.TryGetValueFromDictionary(Of String)("Brand", String.Empty)
            _accountLedgerCode = dictionary.TryGetValueFromDictionary(Of String)("AccountLedgerCode", String.Empty)
            _itemCode = dictionary.TryGetValueFromDictionary(Of String)("ItemCode", String.Empty)
            _countCycle = dictionary.TryGetValueFromDictionary(Of String)("CountCycle", String.Empty)
            _uOM = dictionary.TryGetValueFromDictionary(Of String)("UOM", String.Empty)
            ' Decimals use the same Decimal.MinValue fallback as the reader constructor, so both
            ' sources agree on the no-value marker.
            _standardCost = dictionary.TryGetValueFromDictionary(Of Decimal)("StandardCost", Decimal.MinValue)
            _averageCost = dictionary.TryGetValueFromDictionary(Of Decimal)("AverageCost", Decimal.MinValue)
            _beginningQty = dictionary.TryGetValueFromDictionary(Of Decimal)("BeginningQty", Decimal.MinValue)
            _beginningValue = dictionary.TryGetValueFromDictionary(Of Decimal)("BeginningValue", Decimal.MinValue)
            _invoiceQty = dictionary.TryGetValueFromDictionary(Of Decimal)("InvoiceQty", Decimal.MinValue)
            _invoiceValue = dictionary.TryGetValueFromDictionary(Of Decimal)("InvoiceValue", Decimal.MinValue)
            _endingQty = dictionary.TryGetValueFromDictionary(Of Decimal)("EndingQty", Decimal.MinValue)
            _endingValue = dictionary.TryGetValueFromDictionary(Of Decimal)("EndingValue", Decimal.MinValue)
            _actualUsageQty = dictionary.TryGetValueFromDictionary(Of Decimal)("ActualUsageQty", Decimal.MinValue)
            _actualUsageValue = dictionary.TryGetValueFromDictionary(Of Decimal)("ActualUsageValue", Decimal.MinValue)
            _theoreticalQty = dictionary.TryGetValueFromDictionary(Of Decimal)("TheoreticalQty", Decimal.MinValue)
            _theoreticalValue = dictionary.TryGetValueFromDictionary(Of Decimal)("TheoreticalValue", Decimal.MinValue)
            _wasteQty = dictionary.TryGetValueFromDictionary(Of Decimal)("WasteQty", Decimal.MinValue)
            _wasteValue = dictionary.TryGetValueFromDictionary(Of Decimal)("WasteValue", Decimal.MinValue)
            _restagedQty = dictionary.TryGetValueFromDictionary(Of Decimal)("RestagedQty", Decimal.MinValue)
            _restagedValue = dictionary.TryGetValueFromDictionary(Of Decimal)("RestagedValue", Decimal.MinValue)
            _buffetAdjustmentQty = dictionary.TryGetValueFromDictionary(Of Decimal)("BuffetAdjustmentQty", Decimal.MinValue)
            _buffetAdjustmentValue = dictionary.TryGetValueFromDictionary(Of Decimal)("BuffetAdjustmentValue", Decimal.MinValue)
            _idealUsageQty = dictionary.TryGetValueFromDictionary(Of Decimal)("IdealUsageQty", Decimal.MinValue)
            _idealUsageValue = dictionary.TryGetValueFromDictionary(Of Decimal)("IdealUsageValue", Decimal.MinValue)

        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Backing fields are hidden from the debugger's variable view, so inspecting an instance
        ''' shows only the properties.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _reportItemType As System.String
        ''' <summary>
        ''' Overridable, so a derived class can intercept reads and writes; the constructors, Items
        ''' and the Empty setup through properties are the only paths shown, and constructors and
        ''' Items use the backing fields directly, bypassing any override.
        ''' </summary>
        Public Overridable Property ReportItemType() As System.String
            Get
                Return _reportItemType
            End Get
            Set(value As System.String)
                ' The three clauses cover Nothing to text, text to different text, and text to
                ' Nothing. Their order matters: when the field is Nothing the first clause
                ' short-circuits the OrElse chain before the second would call Equals on Nothing.
                ' String.Equals is ordinal and case-sensitive, so changing "abc" to "ABC" counts
                ' as a change.
                If ((_reportItemType Is Nothing And Not value Is Nothing) _
            OrElse (Not value Is Nothing AndAlso Not _reportItemType.Equals(value)) _
            OrElse (value Is Nothing AndAlso Not _reportItemType Is Nothing)) Then
                    _reportItemType = value
                    ' Dropping the cached dictionary makes the next Items read rebuild with the
                    ' new value instead of returning a stale snapshot.
                    _items = Nothing
                    ' Raised only after both the field and the cache are updated, so a listener
                    ' reading this property or Items sees the new value. Assigning the same value
                    ' again raises nothing.
                    OnPropertyChanged("ReportItemType")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _brand As System.String
        ''' <summary>
        ''' Uses the same change test as ReportItemType; assigning String.Empty while the field is
        ''' Nothing counts as a change and raises a notification.
        ''' </summary>
        Public Overridable Property Brand() As System.String
            Get
                Return _brand
            End Get
            Set(value As System.String)
                If ((_brand Is Nothing And Not value Is Nothing) _
            OrElse (Not value Is Nothing AndAlso Not _brand.Equals(value)) _
            OrElse (value Is Nothing AndAlso Not _brand Is Nothing)) Then
                    _brand = value
                    _items = Nothing
                    OnPropertyChanged("Brand")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _accountLedgerCode As System.String
        ''' <summary>
        ''' Stored exactly as given with no trimming or case folding, so codes that differ only in
        ''' spacing or case are different values here.
        ''' </summary>
        Public Overridable Property AccountLedgerCode() As System.String
            Get
                Return _accountLedgerCode
            End Get
            Set(value As System.String)
                If ((_accountLedgerCode Is Nothing And Not value Is Nothing) _
           OrElse (Not value Is Nothing AndAlso Not _accountLedgerCode.Equals(value)) _
           OrElse (value Is Nothing AndAlso Not _accountLedgerCode Is Nothing)) Then
                    _accountLedgerCode = value
                    _items = Nothing
                    OnPropertyChanged("AccountLedgerCode")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemCode As System.String
        ''' <summary>
        ''' Nothing is accepted and stored; the setter does no validation of format or length.
        ''' </summary>
        Public Overridable Property ItemCode() As System.String
            Get
                Return _itemCode
            End Get
            Set(value As System.String)
                If ((_itemCode Is Nothing And Not value Is Nothing) _
            OrElse (Not value Is Nothing AndAlso Not _itemCode.Equals(value)) _
            OrElse (value Is Nothing AndAlso Not _itemCode Is Nothing)) Then
                    _itemCode = value
                    _items = Nothing
                    OnPropertyChanged("ItemCode")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _countCycle As System.String
        ''' <summary>
        ''' Moving from a value back to Nothing is caught by the third clause of the change test and
        ''' raises a notification.
        ''' </summary>
        Public Overridable Property CountCycle() As System.String
            Get
                Return _countCycle
            End Get
            Set(value As System.String)
                If ((_countCycle Is Nothing And Not value Is Nothing) _
            OrElse (Not value Is Nothing AndAlso Not _countCycle.Equals(value)) _
            OrElse (value Is Nothing AndAlso Not _countCycle Is Nothing)) Then
                    _countCycle = value
                    _items = Nothing
                    OnPropertyChanged("CountCycle")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _uOM As System.String
        ''' <summary>
        ''' Compared ordinally like the other text fields and stored independently of the quantity
        ''' fields; nothing in this class converts quantities between units.
        ''' </summary>
        Public Overridable Property UOM() As System.String
            Get
                Return _uOM
            End Get
            Set(value As System.String)
                If ((_uOM Is Nothing And Not value Is Nothing) _
            OrElse (Not value Is Nothing AndAlso Not _uOM.Equals(value)) _
            OrElse (value Is Nothing AndAlso Not _uOM Is Nothing)) Then
                    _uOM = value
                    _items = Nothing
                    OnPropertyChanged("UOM")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Decimal fields have no Nothing state; an instance from the parameterless constructor
        ''' holds zero until assigned.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _standardCost As System.Decimal
        Public Overridable Property StandardCost() As System.Decimal
            Get
                Return _standardCost
            End Get
            Set(value As System.Decimal)
                ' Boxing a Decimal with CObj never yields Nothing, so the first and third clauses
                ' are always False and the decision rests on Equals alone. Decimal.Equals compares
                ' numeric value and ignores scale: with 1.0 stored, assigning 1.00 is not a
                ' change, so the field keeps 1.0 and no notification is raised.
                If ((CObj(_standardCost) Is Nothing And Not CObj(value) Is Nothing) _
            OrElse (Not CObj(value) Is Nothing AndAlso Not _standardCost.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso Not CObj(_standardCost) Is Nothing)) Then
                    _standardCost = value
                    ' Clears the Items snapshot because it holds a boxed copy of the old decimal,
                    ' which would otherwise keep reporting the previous number.
                    _items = Nothing
                    OnPropertyChanged("StandardCost")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _averageCost As System.Decimal
        ''' <summary>
        ''' Stored independently of StandardCost; the class never derives one cost from the other or
        ''' from any quantity.
        ''' </summary>
        Public Overridable Property AverageCost() As System.Decimal
            Get
                Return _averageCost
            End Get
            Set(value As System.Decimal)
                If ((CObj(_averageCost) Is Nothing And Not CObj(value) Is Nothing) _
            OrElse (Not CObj(value) Is Nothing AndAlso Not _averageCost.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso Not CObj(_averageCost) Is Nothing)) Then
                    _averageCost = value
                    _items = Nothing
                    OnPropertyChanged("AverageCost")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _beginningQty As System.Decimal
        ''' <summary>
        ''' Each Qty field has a matching Value field, set separately; changing a quantity leaves
        ''' its value untouched, so keeping a pair consistent is up to the caller.
        ''' </summary>
        Public Overridable Property BeginningQty() As System.Decimal
            Get
                Return _beginningQty
            End Get
            Set(value As System.Decimal)
                If ((CObj(_beginningQty) Is Nothing And Not CObj(value) Is Nothing) _
           OrElse (Not CObj(value) Is Nothing AndAlso Not _beginningQty.Equals(value)) _
           OrElse (CObj(value) Is Nothing AndAlso Not CObj(_beginningQty) Is Nothing)) Then
                    _beginningQty = value
                    _items = Nothing
                    OnPropertyChanged("BeginningQty")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _beginningValue As System.Decimal
        ''' <summary>
        ''' Decimal.MinValue, as produced by a loader fallback or by Empty, is an ordinary value to
        ''' this setter; no range check rejects negative or marker amounts.
        ''' </summary>
        Public Overridable Property BeginningValue() As System.Decimal
            Get
                Return _beginningValue
            End Get
            Set(value As System.Decimal)
                If ((CObj(_beginningValue) Is Nothing And Not CObj(value) Is Nothing) _
           OrElse (Not CObj(value) Is Nothing AndAlso Not _beginningValue.Equals(value)) _
           OrElse (CObj(value) Is Nothing AndAlso Not CObj(_beginningValue) Is Nothing)) Then
                    _beginningValue = value
                    _items = Nothing
                    OnPropertyChanged("BeginningValue")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _invoiceQty As System.Decimal
        ''' <summary>
        ''' Negative numbers are accepted as given; the setter imposes no sign or range rule.
        ''' </summary>
        Public Overridable Property InvoiceQty() As System.Decimal
            Get
                Return _invoiceQty
            End Get
            Set(value As System.Decimal)
                If ((CObj(_invoiceQty) Is Nothing And Not CObj(value) Is Nothing) _
            OrElse (Not CObj(value) Is Nothing AndAlso Not _invoiceQty.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso Not CObj(_invoiceQty) Is Nothing)) Then
                    _invoiceQty = value
                    _items = Nothing
                    OnPropertyChanged("InvoiceQty")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _invoiceValue As System.Decimal
        ''' <summary>
        ''' A numerically equal assignment, such as 0.00 over 0, raises no notification and leaves
        ''' the cache intact.
        ''' </summary>
        Public Overridable Property InvoiceValue() As System.Decimal
            Get
                Return _invoiceValue
            End Get
            Set(value As System.Decimal)
                If ((CObj(_invoiceValue) Is Nothing And Not CObj(value) Is Nothing) _
            OrElse (Not CObj(value) Is Nothing AndAlso Not _invoiceValue.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso Not CObj(_invoiceValue) Is Nothing)) Then
                    _invoiceValue = value
                    _items = Nothing
                    OnPropertyChanged("InvoiceValue")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _endingQty As System.Decimal
        ''' <summary>
        ''' Nothing in this class computes the ending quantity from the beginning, invoice or usage
        ''' fields; it holds whatever the source row or caller supplies.
        ''' </summary>
        Public Overridable Property EndingQty() As System.Decimal
            Get
                Return _endingQty
            End Get
            Set(value As System.Decimal)
                If ((CObj(_endingQty) Is Nothing And Not CObj(value) Is Nothing) _
           OrElse (Not CObj(value) Is Nothing AndAlso Not _endingQty.Equals(value)) _
           OrElse (CObj(value) Is Nothing AndAlso Not CObj(_endingQty) Is Nothing)) Then
                    _endingQty = value
                    _items = Nothing
                    OnPropertyChanged("EndingQty")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _endingValue As System.Decimal
        Public Overridable Property EndingValue() As System.Decimal
            Get
                Return _endingValue
            End Get
            Set(value As System.Decimal)
                If ((CObj(_endingValue) Is Nothing And Not CObj(value) Is Nothing) _
           OrElse (Not CObj(value) Is Nothing AndAlso Not _endingValue.Equals(value)) _
           OrElse (CObj(value) Is Nothing AndAlso Not CObj(_endingValue) Is Nothing)) Then
                    _endingValue = value
                    _items = Nothing
                    OnPropertyChanged("EndingValue")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _actualUsageQty As System.Decimal
        ''' <summary>
        ''' Its key in Items and its column name in both loaders are the literal string
        ''' ActualUsageQty; renaming the property without updating those strings and
        ''' PropertyInformation breaks the mapping.
        ''' </summary>
        Public Overridable Property ActualUsageQty() As System.Decimal
            Get
                Return _actualUsageQty
            End Get
            Set(value As System.Decimal)
                If ((CObj(_actualUsageQty) Is Nothing And Not CObj(value) Is Nothing) _
            OrElse (Not CObj(value) Is Nothing AndAlso Not _actualUsageQty.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso Not CObj(_actualUsageQty) Is Nothing)) Then
                    _actualUsageQty = value
                    _items = Nothing
                    OnPropertyChanged("ActualUsageQty")
                End If
            End Set
        End Property


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _actualUsageValue As System.Decimal
        Public Overridable Property ActualUsageValue() As System.Decimal
            Get
                Return _actualUsageValue
            End Get
            Set(value As System.Decimal)
                If ((CObj(_actualUsageValue) Is Nothing And Not CObj(value) Is Nothing) _
            OrElse (Not CObj(value) Is Nothing AndAlso Not _actualUsageValue.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso Not CObj(_actualUsageValue) Is Nothing)) Then
                    _actualUsageValue = value
                    _items = Nothing
                    OnPropertyChanged("ActualUsageValue")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _theoreticalQty As System.Decimal
        ''' <summary>
        ''' After loading, a missing column leaves Decimal.MinValue here, so code comparing
        ''' theoretical with actual usage should first check neither field holds that marker.
        ''' </summary>
        Public Overridable Property TheoreticalQty() As System.Decimal
            Get
                Return _theoreticalQty
            End Get
            Set(value As System.Decimal)
                If ((CObj(_theoreticalQty) Is Nothing And Not CObj(value) Is Nothing) _
            OrElse (Not CObj(value) Is Nothing AndAlso Not _theoreticalQty.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso Not CObj(_theoreticalQty) Is Nothing)) Then
                    _theoreticalQty = value
                    _items = Nothing
                    OnPropertyChanged("TheoreticalQty")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _theoreticalValue As System.Decimal
        Public Overridable Property TheoreticalValue() As System.Decimal
            Get
                Return _theoreticalValue
            End Get
            Set(value As System.Decimal)
                If ((CObj(_theoreticalValue) Is Nothing And Not CObj(value) Is Nothing) _
            OrElse (Not CObj(value) Is Nothing AndAlso Not _theoreticalValue.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso Not CObj(_theoreticalValue) Is Nothing)) Then
                    _theoreticalValue = value
                    _items = Nothing
                    OnPropertyChanged("TheoreticalValue")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _wasteQty As System.Decimal
        ''' <summary>
        ''' Each changing assignment raises one notification carrying only this property's name;
        ''' nothing is raised for the matching WasteValue.
        ''' </summary>
        Public Overridable Property WasteQty() As System.Decimal
            Get
                Return _wasteQty
            End Get
            Set(value As System.Decimal)
                If ((CObj(_wasteQty) Is Nothing And Not CObj(value) Is Nothing) _
            OrElse (Not CObj(value) Is Nothing AndAlso Not _wasteQty.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wasteQty) Is Nothing)) Then
                    _wasteQty = value
                    _items = Nothing
                    OnPropertyChanged("WasteQty")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _wasteValue As System.Decimal
        Public Overridable Property WasteValue() As System.Decimal
            Get
                Return _wasteValue
            End Get
            Set(value As System.Decimal)
                If ((CObj(_wasteValue) Is Nothing And Not CObj(value) Is Nothing) _
            OrElse (Not CObj(value) Is Nothing AndAlso Not _wasteValue.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso Not CObj(_wasteValue) Is Nothing)) Then
                    _wasteValue = value
                    _items = Nothing
                    OnPropertyChanged("WasteValue")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _restagedQty As System.Decimal
        ''' <summary>
        ''' An override that does not call this base setter leaves _items cached, so Items would
        ''' keep reporting the old field value.
        ''' </summary>
        Public Overridable Property RestagedQty() As System.Decimal
            Get
                Return _restagedQty
            End Get
            Set(value As System.Decimal)
                If ((CObj(_restagedQty) Is Nothing And Not CObj(value) Is Nothing) _
            OrElse (Not CObj(value) Is Nothing AndAlso Not _restagedQty.Equals(value)) _
            OrElse (CObj(value) Is Nothing AndAlso Not CObj(_restagedQty) Is Nothing)) Then
                    _restagedQty = value
                    _items = Nothing
                    OnPropertyChanged("RestagedQty")
                End If
            End Set
        End Property


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _restagedValue As System.Decimal
        Public Overridable Property RestagedValue() As System.Decimal
            Get
                Return _restagedValue
            End Get
            Set(value As System.Decimal)
                If ((CObj(_restagedValue) Is Nothing And Not CObj(value) Is Nothing) _
           OrElse (Not CObj(value) Is Nothing AndAlso Not _restagedValue.Equals(value)) _
           OrElse (CObj(value) Is Nothing AndAlso Not CObj(_restagedValue) Is Nothing)) Then
                    _restagedValue = value
                    _items = Nothing
                    OnPropertyChanged("RestagedValue")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _buffetAdjustmentQty As System.Decimal
        ''' <summary>
        ''' Zero and Decimal.MinValue are both ordinary values here; moving between them counts as a
        ''' change and raises a notification.
        ''' </summary>
        Public Overridable Property BuffetAdjustmentQty() As System.Decimal
            Get
                Return _buffetAdjustmentQty
            End Get
            Set(value As System.Decimal)
                If ((CObj(_buffetAdjustmentQty) Is Nothing And Not CObj(value) Is Nothing) _
          OrElse (Not CObj(value) Is Nothing AndAlso Not _buffetAdjustmentQty.Equals(value)) _
          OrElse (CObj(value) Is Nothing AndAlso Not CObj(_buffetAdjustmentQty) Is Nothing)) Then
                    _buffetAdjustmentQty = value
                    _items = Nothing
                    OnPropertyChanged("BuffetAdjustmentQty")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _buffetAdjustmentValue As System.Decimal
        Public Overridable Property BuffetAdjustmentValue() As System.Decimal
            Get
                Return _buffetAdjustmentValue
            End Get
            Set(value As System.Decimal)
                If ((CObj(_buffetAdjustmentValue) Is Nothing And Not CObj(value) Is Nothing) _
           OrElse (Not CObj(value) Is Nothing AndAlso Not _buffetAdjustmentValue.Equals(value)) _
           OrElse (CObj(value) Is Nothing AndAlso Not CObj(_buffetAdjustmentValue) Is Nothing)) Then
                    _buffetAdjustmentValue = value
                    _items = Nothing
                    OnPropertyChanged("BuffetAdjustmentValue")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _idealUsageQty As System.Decimal
        Public Overridable Property IdealUsageQty() As System.Decimal
            Get
                Return _idealUsageQty
            End Get
            Set(value As System.Decimal)
                If ((CObj(_idealUsageQty) Is Nothing And Not CObj(value) Is Nothing) _
          OrElse (Not CObj(value) Is Nothing AndAlso Not _idealUsageQty.Equals(value)) _
          OrElse (CObj(value) Is Nothing AndAlso Not CObj(_idealUsageQty) Is Nothing)) Then
                    _idealUsageQty = value
                    _items = Nothing
                    OnPropertyChanged("IdealUsageQty")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _idealUsageValue As System.Decimal
        ''' <summary>
        ''' Last of the twenty-six properties; the constructors, Items, Empty and
        ''' PropertyInformation each end with it, so a new field must be added to all of them to
        ''' keep them in step.
        ''' </summary>
        Public Overridable Property IdealUsageValue() As System.Decimal
            Get
                Return _idealUsageValue
            End Get
            Set(value As System.Decimal)
                If ((CObj(_idealUsageValue) Is Nothing And Not CObj(value) Is Nothing) _
           OrElse (Not CObj(value) Is Nothing AndAlso Not _idealUsageValue.Equals(value)) _
           OrElse (CObj(value) Is Nothing AndAlso Not CObj(_idealUsageValue) Is Nothing)) Then
                    _idealUsageValue = value
                    _items = Nothing
                    OnPropertyChanged("IdealUsageValue")
                End If
            End Set
        End Property
#End Region

#Region " Items "

        ''' <summary>
        ''' Cached name/value snapshot of all fields; Nothing means it must be rebuilt, and every
        ''' setter resets it to Nothing on a real change.
        ''' </summary>
        Private _items As Generic.Dictionary(Of String, Object)
        ''' <summary>
        ''' XmlIgnore keeps this snapshot out of XML output, where it would duplicate the individual
        ''' properties.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
            Get
                ' Built lazily on the first read after construction or after a setter has cleared
                ' it; reads with no change in between return the same dictionary object.
                If _items Is Nothing Then
                    _items = New Generic.Dictionary(Of String, Object)
                    ' Keys are the property and column names, and Dictionary.Add throws on a
                    ' duplicate key, so each name must appear exactly once.
                    _items.Add("ReportItemType", _reportItemType)
                    _items.Add("Brand", _brand)
                    _items.Add("AccountLedgerCode", _accountLedgerCode)
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("CountCycle", _countCycle)
                    _items.Add("UOM", _uOM)
                    ' Decimals are boxed into the dictionary as copies, so editing an entry never
                    ' changes a field; after a setter runs, the next read builds a fresh
                    ' dictionary while references already handed out keep the old numbers.
                    _items.Add("StandardCost", _standardCost)
                    _items.Add("AverageCost", _averageCost)
                    _items.Add("BeginningQty", _beginningQty)
                    _items.Add("BeginningValue", _beginningValue)
                    _items.Add("InvoiceQty", _invoiceQty)
                    _items.Add("InvoiceValue", _invoiceValue)
                    _items.Add("EndingQty", _endingQty)
                    _items.Add("EndingValue", _endingValue)
                    _items.Add("ActualUsageQty", _actualUsageQty)
                    _items.Add("ActualUsageValue", _actualUsageValue)
                    _items.Add("TheoreticalQty", _theoreticalQty)
                    _items.Add("TheoreticalValue", _theoreticalValue)
                    _items.Add("WasteQty", _wasteQty)
                    _items.Add("WasteValue", _wasteValue)
                    _items.Add("RestagedQty", _restagedQty)
                    _items.Add("RestagedValue", _restagedValue)
                    _items.Add("BuffetAdjustmentQty", _buffetAdjustmentQty)
                    _items.Add("BuffetAdjustmentValue", _buffetAdjustmentValue)
                    _items.Add("IdealUsageQty", _idealUsageQty)
                    _items.Add("IdealUsageValue", _idealUsageValue)
                End If
                ' Returns the cached object itself, so a caller that edits the dictionary changes
                ' what every later caller sees until a setter clears the cache.
                Return _items
            End Get
        End Property
#End Region

#Region " Empty "

        ''' <summary>
        ''' One shared instance for the whole type, created on first use and then reused.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As ArtsInventoryExport
        ''' <summary>
        ''' Strings are String.Empty, not Nothing, and decimals are Decimal.MinValue, so a reader
        ''' row with a missing string holds Nothing and differs from Empty there. The object
        ''' returned is the shared instance, so assigning its properties changes Empty for every
        ''' caller.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As ArtsInventoryExport
            Get
                ' Built completely in a local variable and stored in _empty only after every
                ' property is set, so the shared field never holds a half-filled instance once
                ' assigned.
                If _empty Is Nothing Then
                    Dim emptyInstance As New ArtsInventoryExport
                    With emptyInstance
                        ' Set through the properties rather than the fields, so each assignment
                        ' runs the change test and raises a notification; each also clears _items,
                        ' which is still Nothing.
                        .ReportItemType = String.Empty
                        .Brand = String.Empty
                        .AccountLedgerCode = String.Empty
                        .ItemCode = String.Empty
                        .CountCycle = String.Empty
                        .UOM = String.Empty
                        ' Zero to Decimal.MinValue is a real change under Decimal.Equals, so each
                        ' of these assignments stores the marker and raises a notification.
                        .StandardCost = Decimal.MinValue
                        .AverageCost = Decimal.MinValue
                        .BeginningQty = Decimal.MinValue
                        .BeginningValue = Decimal.MinValue
                        .InvoiceQty = Decimal.MinValue
                        .InvoiceValue = Decimal.MinValue
                        .EndingQty = Decimal.MinValue
                        .EndingValue = Decimal.MinValue
                        .ActualUsageQty = Decimal.MinValue
                        .ActualUsageValue = Decimal.MinValue
                        .TheoreticalQty = Decimal.MinValue
                        .TheoreticalValue = Decimal.MinValue
                        .WasteQty = Decimal.MinValue
                        .WasteValue = Decimal.MinValue
                        .RestagedQty = Decimal.MinValue
                        .RestagedValue = Decimal.MinValue
                        .BuffetAdjustmentQty = Decimal.MinValue
                        .BuffetAdjustmentValue = Decimal.MinValue
                        .IdealUsageQty = Decimal.MinValue
                        .IdealUsageValue = Decimal.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
#End Region

#Region " PropertyInformation() Implementation "

        ''' <summary>
        ''' Shadows hides the base type's member of the same name, so which list a caller gets
        ''' depends on the type the call is made through. A new collection is built on every call
        ''' from property lookups by name.
        ''' </summary>
        Public Shared Shadows Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim pic As New RENVATEC.Utilities.PropertyInfoCollection
            With GetType(ArtsInventoryExport)
                ' GetProperty returns Nothing when no public property has the given name, so a
                ' typo or rename here passes Nothing to Add instead of failing at this point.
                pic.Add(.GetProperty("ReportItemType"))
                pic.Add(.GetProperty("Brand"))
                pic.Add(.GetProperty("AccountLedgerCode"))
                pic.Add(.GetProperty("ItemCode"))
                pic.Add(.GetProperty("CountCycle"))
                pic.Add(.GetProperty("UOM"))
                pic.Add(.GetProperty("StandardCost"))
                pic.Add(.GetProperty("AverageCost"))
                pic.Add(.GetProperty("BeginningQty"))
                pic.Add(.GetProperty("BeginningValue"))
                pic.Add(.GetProperty("InvoiceQty"))
                pic.Add(.GetProperty("InvoiceValue"))
                pic.Add(.GetProperty("EndingQty"))
                pic.Add(.GetProperty("EndingValue"))
                pic.Add(.GetProperty("ActualUsageQty"))
                pic.Add(.GetProperty("ActualUsageValue"))
                pic.Add(.GetProperty("TheoreticalQty"))
                pic.Add(.GetProperty("TheoreticalValue"))
                pic.Add(.GetProperty("WasteQty"))
                pic.Add(.GetProperty("WasteValue"))
                pic.Add(.GetProperty("RestagedQty"))
                pic.Add(.GetProperty("RestagedValue"))
                pic.Add(.GetProperty("BuffetAdjustmentQty"))
                pic.Add(.GetProperty("BuffetAdjustmentValue"))
                pic.Add(.GetProperty("IdealUsageQty"))
                pic.Add(.GetProperty("IdealUsageValue"))
            End With
            ' Entries follow the order of the Add calls, which matches the constructor parameters
            ' and the Items keys.
            Return pic
        End Function

        ''' <summary>
        ''' Returns exactly what PropertyInformation returns, so the reader property list and the
        ''' general one never differ for this type; a fresh collection is built on each call here
        ''' too.
        ''' </summary>
        Public Shared Shadows Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region

    End Class
End Namespace

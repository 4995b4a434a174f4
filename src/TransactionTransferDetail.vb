' Holds one line of a transaction transfer: item identity, a quantity and cost, three
' unit/quantity pairs, flags, vendor, on-hand and store values. Every setter writes the field only
' on a real change, then drops the cached name-to-value dictionary and raises change notification,
' so Items and listeners follow each edit. Instances come from explicit values, a data reader row,
' a dictionary keyed by property name, or another instance; missing numeric values become MinValue
' sentinels. A shared Empty instance and a reflection-based property list use the same names and
' order as the dictionary.
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' Conversion and notification come from UOMConvertibleBase; the unit-of-measure part of this
''' partial class decides which of these fields are rescaled and through which units.
''' </summary>
<Serializable()> _
Public Class TransactionTransferDetail
    Inherits UOMConvertibleBase

#Region "Properties"
    ''' <summary>
    ''' DebuggerBrowsable Never hides the backing field so only the property shows in debugger
    ''' views; every backing field in this class carries the same attribute.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    Public Overridable Property ItemCode As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so this reads (old Nothing and new set) or (new
            ' set and differs) or (new Nothing and old set). The first clause short-circuits
            ' before _itemCode.Equals can run on Nothing. Traced: Nothing to "A" changes, "A" to
            ' "A" does not, "A" to Nothing changes, Nothing to Nothing does not. String.Equals is
            ' ordinal and case-sensitive, so "a" to "A" counts as a change.
            If _itemCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value) OrElse value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                ' Clearing the cache makes Items rebuild from the fields on its next read. Every
                ' setter does this, so the dictionary never lags a change made through a property.
                _items = Nothing
                ' Notification is raised after the field and cache are updated, so a handler that
                ' reads this property or Items sees the new value.
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    Public Overridable Property Description As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' Same null-aware comparison as ItemCode. Assigning an identical description raises no
            ' event and keeps the cached dictionary.
            If _description Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _description.Equals(value) OrElse value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionTransferDetailID As Int64

    Public Overridable Property TransactionTransferDetailID As Int64
        Get
            Return _transactionTransferDetailID
        End Get
        Set(ByVal value As Int64)
            ' Boxing an Int64 never yields Nothing, so every CObj Nothing test is False. The
            ' condition reduces to Not Equals. Example: 5 to 5 leaves the field, cache and
            ' listeners untouched; 5 to 6 updates all three.
            If CObj(_transactionTransferDetailID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionTransferDetailID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_transactionTransferDetailID) IsNot Nothing) Then
                _transactionTransferDetailID = value
                _items = Nothing
                OnPropertyChanged("TransactionTransferDetailID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionTransferID As Int64

    Public Overridable Property TransactionTransferID As Int64
        Get
            Return _transactionTransferID
        End Get
        Set(ByVal value As Int64)
            ' The same reduction to Not Equals applies to every value-type setter below. A write
            ' of the current value never raises an event.
            If CObj(_transactionTransferID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionTransferID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_transactionTransferID) IsNot Nothing) Then
                _transactionTransferID = value
                _items = Nothing
                OnPropertyChanged("TransactionTransferID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Int64

    Public Overridable Property ItemID As Int64
        Get
            Return _itemID
        End Get
        Set(ByVal value As Int64)
            ' ItemID is a numeric key separate from ItemCode; each has its own setter and
            ' dictionary entry.
            If CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemType As String
    Public Overridable Property ItemType As String
        Get
            Return _itemType
        End Get
        Set(ByVal value As String)
            If _itemType Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _itemType.Equals(value) OrElse value Is Nothing AndAlso _itemType IsNot Nothing) Then
                _itemType = value
                _items = Nothing
                OnPropertyChanged("ItemType")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferQty As Double

    Public Overridable Property TransferQty As Double
        Get
            Return _transferQty
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. Reassigning
            ' either pair therefore raises no notification.
            If CObj(_transferQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferQty.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_transferQty) IsNot Nothing) Then
                _transferQty = value
                _items = Nothing
                OnPropertyChanged("TransferQty")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferCost As Decimal

    Public Overridable Property TransferCost As Decimal
        Get
            Return _transferCost
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value and ignores scale, so replacing 1.0D with
            ' 1.00D is not treated as a change.
            If CObj(_transferCost) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferCost.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_transferCost) IsNot Nothing) Then
                _transferCost = value
                _items = Nothing
                OnPropertyChanged("TransferCost")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferUnit1 As String
    Public Overridable Property TransferUnit1 As String
        Get
            Return _transferUnit1
        End Get
        Set(ByVal value As String)
            ' Unit names are compared case-sensitively, so "kg" to "KG" counts as a change and
            ' clears the cache.
            If _transferUnit1 Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _transferUnit1.Equals(value) OrElse value Is Nothing AndAlso _transferUnit1 IsNot Nothing) Then
                _transferUnit1 = value
                _items = Nothing
                OnPropertyChanged("TransferUnit1")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferUnit2 As String
    Public Overridable Property TransferUnit2 As String
        Get
            Return _transferUnit2
        End Get
        Set(ByVal value As String)
            If _transferUnit2 Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _transferUnit2.Equals(value) OrElse value Is Nothing AndAlso _transferUnit2 IsNot Nothing) Then
                _transferUnit2 = value
                _items = Nothing
                OnPropertyChanged("TransferUnit2")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferUnit3 As String
    Public Overridable Property TransferUnit3 As String
        Get
            Return _transferUnit3
        End Get
        Set(ByVal value As String)
            ' The unit-of-measure part returns this value as BaseUnit and as the fallback
            ' DisplayUnit, so changing it changes both.
            If _transferUnit3 Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _transferUnit3.Equals(value) OrElse value Is Nothing AndAlso _transferUnit3 IsNot Nothing) Then
                _transferUnit3 = value
                _items = Nothing
                OnPropertyChanged("TransferUnit3")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferQty1 As Double

    Public Overridable Property TransferQty1 As Double
        Get
            Return _transferQty1
        End Get
        Set(ByVal value As Double)
            If CObj(_transferQty1) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferQty1.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_transferQty1) IsNot Nothing) Then
                _transferQty1 = value
                _items = Nothing
                OnPropertyChanged("TransferQty1")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferQty2 As Double

    Public Overridable Property TransferQty2 As Double
        Get
            Return _transferQty2
        End Get
        Set(ByVal value As Double)
            If CObj(_transferQty2) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferQty2.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_transferQty2) IsNot Nothing) Then
                _transferQty2 = value
                _items = Nothing
                OnPropertyChanged("TransferQty2")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferQty3 As Double

    Public Overridable Property TransferQty3 As Double
        Get
            Return _transferQty3
        End Get
        Set(ByVal value As Double)
            ' TransferQty3 is one of the quantities the conversion overrides rescale. It is
            ' written through this setter and so raises notification when conversion alters it.
            If CObj(_transferQty3) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferQty3.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_transferQty3) IsNot Nothing) Then
                _transferQty3 = value
                _items = Nothing
                OnPropertyChanged("TransferQty3")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _originalTransferQty As Double

    Public Overridable Property OriginalTransferQty As Double
        Get
            Return _originalTransferQty
        End Get
        Set(ByVal value As Double)
            ' Unit conversion never touches OriginalTransferQty, so it keeps the value it was
            ' loaded or set with.
            If CObj(_originalTransferQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _originalTransferQty.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_originalTransferQty) IsNot Nothing) Then
                _originalTransferQty = value
                _items = Nothing
                OnPropertyChanged("OriginalTransferQty")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _comment As String
    Public Overridable Property Comment As String
        Get
            Return _comment
        End Get
        Set(ByVal value As String)
            If _comment Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _comment.Equals(value) OrElse value Is Nothing AndAlso _comment IsNot Nothing) Then
                _comment = value
                _items = Nothing
                OnPropertyChanged("Comment")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferUnitCost As Decimal

    Public Overridable Property TransferUnitCost As Decimal
        Get
            Return _transferUnitCost
        End Get
        Set(ByVal value As Decimal)
            ' The cost conversion rescales TransferUnitCost and leaves TransferCost alone.
            If CObj(_transferUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferUnitCost.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_transferUnitCost) IsNot Nothing) Then
                _transferUnitCost = value
                _items = Nothing
                OnPropertyChanged("TransferUnitCost")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stocktakeUnit1ReadOnly As Boolean

    Public Overridable Property StocktakeUnit1ReadOnly As Boolean
        Get
            Return _stocktakeUnit1ReadOnly
        End Get
        Set(ByVal value As Boolean)
            ' Boolean.Equals reduces this to a plain inequality test, so only a flip from False to
            ' True or back raises an event.
            If CObj(_stocktakeUnit1ReadOnly) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _stocktakeUnit1ReadOnly.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_stocktakeUnit1ReadOnly) IsNot Nothing) Then
                _stocktakeUnit1ReadOnly = value
                _items = Nothing
                OnPropertyChanged("StocktakeUnit1ReadOnly")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stocktakeUnit2ReadOnly As Boolean

    Public Overridable Property StocktakeUnit2ReadOnly As Boolean
        Get
            Return _stocktakeUnit2ReadOnly
        End Get
        Set(ByVal value As Boolean)
            If CObj(_stocktakeUnit2ReadOnly) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _stocktakeUnit2ReadOnly.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_stocktakeUnit2ReadOnly) IsNot Nothing) Then
                _stocktakeUnit2ReadOnly = value
                _items = Nothing
                OnPropertyChanged("StocktakeUnit2ReadOnly")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportingUnit As String
    Public Overridable Property ReportingUnit As String
        Get
            Return _reportingUnit
        End Get
        Set(ByVal value As String)
            ' In display mode 3, CanBeConverted needs both this unit and TransferUnit3 to be
            ' non-empty, and DisplayUnit then returns this value.
            If _reportingUnit Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _reportingUnit.Equals(value) OrElse value Is Nothing AndAlso _reportingUnit IsNot Nothing) Then
                _reportingUnit = value
                _items = Nothing
                OnPropertyChanged("ReportingUnit")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorID As Long?

    Public Overridable Property VendorID As Long?
        Get
            Return _vendorID
        End Get
        Set(ByVal value As Long?)
            ' There are three cases. If neither old nor new has a value, nothing happens. If there
            ' was no old value and the new one has a value, it changes. If there was an old value,
            ' it is compared with the boxed new value: a differing Long or Nothing changes, an
            ' equal Long does not.
            If Not _vendorID.HasValue AndAlso value.HasValue OrElse (_vendorID.HasValue AndAlso Not _vendorID.Value.Equals(CObj(value))) Then
                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _onHandQty As Double

    Public Overridable Property OnHandQty As Double
        Get
            Return _onHandQty
        End Get
        Set(ByVal value As Double)
            ' OnHandQty is rescaled alongside the transfer quantities by both conversion
            ' overrides.
            If CObj(_onHandQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _onHandQty.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_onHandQty) IsNot Nothing) Then
                _onHandQty = value
                _items = Nothing
                OnPropertyChanged("OnHandQty")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ycfSendingStore As Double

    Public Overridable Property YcfSendingStore As Double
        Get
            Return _ycfSendingStore
        End Get
        Set(ByVal value As Double)
            If CObj(_ycfSendingStore) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _ycfSendingStore.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_ycfSendingStore) IsNot Nothing) Then
                _ycfSendingStore = value
                _items = Nothing
                OnPropertyChanged("YcfSendingStore")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ycfReceivingStore As Double

    Public Overridable Property YcfReceivingStore As Double
        Get
            Return _ycfReceivingStore
        End Get
        Set(ByVal value As Double)
            If CObj(_ycfReceivingStore) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _ycfReceivingStore.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_ycfReceivingStore) IsNot Nothing) Then
                _ycfReceivingStore = value
                _items = Nothing
                OnPropertyChanged("YcfReceivingStore")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isIngredient As Boolean
    Public Overridable Property IsIngredient As Boolean
        Get
            Return _isIngredient
        End Get
        Set(ByVal value As Boolean)
            ' The setter follows the same compare-then-notify pattern as the other Boolean flags.
            If CObj(_isIngredient) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _isIngredient.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_isIngredient) IsNot Nothing) Then
                _isIngredient = value
                _items = Nothing
                OnPropertyChanged("IsIngredient")
            End If
        End Set
    End Property
#End Region


#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its language default: Nothing strings, zero numbers, False flags and
    ''' no VendorID. These differ from the MinValue sentinels used by Empty. A public parameterless
    ''' constructor is also what XmlSerializer needs to create instances.
    ''' </summary>
    Public Sub New()
        '*** Empty Constructor
    End Sub

    ''' <summary>
    ''' Assigns backing fields directly, so no change notification is raised and _items stays
    ''' Nothing until Items is first read. Arguments are positional and must follow the parameter
    ''' order exactly.
    ''' </summary>
    Public Sub New(ByVal itemCode As String, ByVal description As String, ByVal transactionTransferDetailID As Int64, ByVal transactionTransferID As Int64, ByVal itemID As Int64, ByVal itemType As String, _
ByVal transferQty As Double, ByVal transferCost As Decimal, ByVal transferUnit1 As String, ByVal transferUnit2 As String, ByVal transferUnit3 As String, ByVal transferQty1 As Double, ByVal transferQty2 As Double, _
ByVal transferQty3 As Double, ByVal originalTransferQty As Double, ByVal comment As String, ByVal transferUnitCost As Decimal, ByVal stocktakeUnit1ReadOnly As Boolean, ByVal stocktakeUnit2ReadOnly As Boolean, ByVal reportingUnit As String, _
ByVal vendorID As Long?, ByVal onHandQty As Double, ByVal ycfSendingStore As Double, ByVal ycfReceivingStore As Double, ByVal isIngredient As Boolean)

        _itemCode = itemCode
        _description = description
        _transactionTransferDetailID = transactionTransferDetailID
        _transactionTransferID = transactionTransferID
        _itemID = itemID
        _itemType = itemType
        _transferQty = transferQty
        _transferCost = transferCost
        _transferUnit1 = transferUnit1
        _transferUnit2 = transferUnit2
        _transferUnit3 = transferUnit3
        _transferQty1 = transferQty1
        _transferQty2 = transferQty2
        _transferQty3 = transferQty3
        _originalTransferQty = originalTransferQty
        _comment = comment
        _transferUnitCost = transferUnitCost
        _stocktakeUnit1ReadOnly = stocktakeUnit1ReadOnly
        _stocktakeUnit2ReadOnly = stocktakeUnit2ReadOnly
        _reportingUnit = reportingUnit
        _vendorID = vendorID
        _onHandQty = onHandQty
        _ycfSendingStore = ycfSendingStore
        _ycfReceivingStore = ycfReceivingStore
        _isIngredient = isIngredient
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after the row is read; pass False through the other overload to keep
        ' reading further rows.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' A missing string column yields Nothing here. The dictionary constructor instead yields
        ' String.Empty, so the two sources differ on absent text.
        _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", CType(Nothing, String))
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", CType(Nothing, String))
        ' Int64.MinValue marks an absent identifier, matching the value Empty assigns.
        _transactionTransferDetailID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "TransactionTransferDetailID", Int64.MinValue)
        _transactionTransferID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "TransactionTransferID", Int64.MinValue)
        _itemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ItemID", Int64.MinValue)
        _itemType = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemType", CType(Nothing, String))
        ' Absent quantities, costs and store values fall back to their type's MinValue, not zero.
        ' Code summing these fields must skip the sentinel.
        _transferQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransferQty", Double.MinValue)
        _transferCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TransferCost", Decimal.MinValue)
        _transferUnit1 = DataHelper.TryGetValueFromReader(Of String)(reader, "TransferUnit1", CType(Nothing, String))
        _transferUnit2 = DataHelper.TryGetValueFromReader(Of String)(reader, "TransferUnit2", CType(Nothing, String))
        _transferUnit3 = DataHelper.TryGetValueFromReader(Of String)(reader, "TransferUnit3", CType(Nothing, String))
        _transferQty1 = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransferQty1", Double.MinValue)
        _transferQty2 = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransferQty2", Double.MinValue)
        _transferQty3 = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransferQty3", Double.MinValue)
        _originalTransferQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "OriginalTransferQty", Double.MinValue)
        _comment = DataHelper.TryGetValueFromReader(Of String)(reader, "Comment", CType(Nothing, String))
        _transferUnitCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TransferUnitCost", Decimal.MinValue)
        ' CType(Nothing, Boolean) is False, so an absent flag reads as False.
        _stocktakeUnit1ReadOnly = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "StocktakeUnit1ReadOnly", CType(Nothing, Boolean))
        _stocktakeUnit2ReadOnly = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "StocktakeUnit2ReadOnly", CType(Nothing, Boolean))
        _reportingUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "ReportingUnit", CType(Nothing, String))
        ' VendorID is the only nullable field and is left with no value when the column is absent.
        _vendorID = DataHelper.TryGetValueFromReader(Of Long?)(reader, "VendorID", CType(Nothing, Long?))
        _onHandQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "OnHandQty", Double.MinValue)
        _ycfSendingStore = DataHelper.TryGetValueFromReader(Of Double)(reader, "YcfSendingStore", Double.MinValue)
        _ycfReceivingStore = DataHelper.TryGetValueFromReader(Of Double)(reader, "YcfReceivingStore", Double.MinValue)
        _isIngredient = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsIngredient", CType(Nothing, Boolean))
        ' The reader is closed only after every field has been read; with closeAfterRead False,
        ' the caller owns closing it.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reads by the same key names that Items produces. Fields are written directly, so no
    ''' notification is raised here either.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' An absent key yields String.Empty for strings and False for flags, while numbers still
        ' use MinValue.
        _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _transactionTransferDetailID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "TransactionTransferDetailID", Int64.MinValue)
        _transactionTransferID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "TransactionTransferID", Int64.MinValue)
        _itemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemID", Int64.MinValue)
        _itemType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemType", String.Empty)
        _transferQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferQty", Double.MinValue)
        _transferCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferCost", Decimal.MinValue)
        _transferUnit1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TransferUnit1", String.Empty)
        _transferUnit2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TransferUnit2", String.Empty)
        _transferUnit3 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TransferUnit3", String.Empty)
        _transferQty1 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferQty1", Double.MinValue)
        _transferQty2 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferQty2", Double.MinValue)
        _transferQty3 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferQty3", Double.MinValue)
        _originalTransferQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OriginalTransferQty", Double.MinValue)
        _comment = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Comment", String.Empty)
        _transferUnitCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferUnitCost", Decimal.MinValue)
        _stocktakeUnit1ReadOnly = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "StocktakeUnit1ReadOnly", False)
        _stocktakeUnit2ReadOnly = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "StocktakeUnit2ReadOnly", False)
        _reportingUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportingUnit", String.Empty)
        _vendorID = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "VendorID", CType(Nothing, Long?))
        _onHandQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OnHandQty", Double.MinValue)
        _ycfSendingStore = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "YcfSendingStore", Double.MinValue)
        _ycfReceivingStore = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "YcfReceivingStore", Double.MinValue)
        _isIngredient = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsIngredient", False)
    End Sub

    ''' <summary>
    ''' Copies through the public setters, so each copied value is compared against this new
    ''' instance's defaults. Passing Nothing as source fails on the first property read.
    ''' </summary>
    Public Sub New(ByVal source As TransactionTransferDetail)
        ' A copied value equal to the default raises no event; for example, source ItemID 0 is
        ' skipped, while 42 is assigned and notified.
        ItemCode = source.ItemCode
        Description = source.Description
        TransactionTransferDetailID = source.TransactionTransferDetailID
        TransactionTransferID = source.TransactionTransferID
        ItemID = source.ItemID
        ItemType = source.ItemType
        TransferQty = source.TransferQty
        TransferCost = source.TransferCost
        TransferUnit1 = source.TransferUnit1
        TransferUnit2 = source.TransferUnit2
        TransferUnit3 = source.TransferUnit3
        TransferQty1 = source.TransferQty1
        TransferQty2 = source.TransferQty2
        TransferQty3 = source.TransferQty3
        OriginalTransferQty = source.OriginalTransferQty
        Comment = source.Comment
        TransferUnitCost = source.TransferUnitCost
        StocktakeUnit1ReadOnly = source.StocktakeUnit1ReadOnly
        StocktakeUnit2ReadOnly = source.StocktakeUnit2ReadOnly
        ReportingUnit = source.ReportingUnit
        ' If the source has no VendorID, the setter's condition is False and this instance keeps
        ' no value.
        VendorID = source.VendorID
        OnHandQty = source.OnHandQty
        YcfSendingStore = source.YcfSendingStore
        YcfReceivingStore = source.YcfReceivingStore
        IsIngredient = source.IsIngredient
    End Sub
#End Region


#Region "Dictionary Items"
    ''' <summary>
    ''' Lazily built cache of property values. Every setter resets it to Nothing, and constructors
    ''' that write fields leave it Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            '*** Create Dictionary
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys are the property names and follow the order used by PropertyInformation,
                ' the dictionary constructor and Empty. Adding a property means updating all four.
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("TransactionTransferDetailID", _transactionTransferDetailID)
                _items.Add("TransactionTransferID", _transactionTransferID)
                _items.Add("ItemID", _itemID)
                _items.Add("ItemType", _itemType)
                _items.Add("TransferQty", _transferQty)
                _items.Add("TransferCost", _transferCost)
                _items.Add("TransferUnit1", _transferUnit1)
                _items.Add("TransferUnit2", _transferUnit2)
                _items.Add("TransferUnit3", _transferUnit3)
                _items.Add("TransferQty1", _transferQty1)
                _items.Add("TransferQty2", _transferQty2)
                _items.Add("TransferQty3", _transferQty3)
                _items.Add("OriginalTransferQty", _originalTransferQty)
                _items.Add("Comment", _comment)
                _items.Add("TransferUnitCost", _transferUnitCost)
                _items.Add("StocktakeUnit1ReadOnly", _stocktakeUnit1ReadOnly)
                _items.Add("StocktakeUnit2ReadOnly", _stocktakeUnit2ReadOnly)
                _items.Add("ReportingUnit", _reportingUnit)
                ' A VendorID with no value is stored as Nothing; otherwise the boxed Long is
                ' stored.
                _items.Add("VendorID", _vendorID)
                _items.Add("OnHandQty", _onHandQty)
                _items.Add("YcfSendingStore", _ycfSendingStore)
                _items.Add("YcfReceivingStore", _ycfReceivingStore)
                _items.Add("IsIngredient", _isIngredient)
            End If
            ' Edits to the returned dictionary are not written back to the fields, and they
            ' persist until the next setter call discards the dictionary.
            Return _items
        End Get
    End Property
#End Region


#Region "Empty Property"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionTransferDetail
    ''' <summary>
    ''' Created on first access and shared by every caller afterwards. Any property set on it is
    ''' therefore seen by all later users of Empty.
    ''' </summary>
    Public Shared ReadOnly Property [Empty] As TransactionTransferDetail
        Get
            '*** Check if Instance is Nothing
            If _empty Is Nothing Then
                '*** Init new Instance
                _empty = New TransactionTransferDetail()
                '*** Init Instance
                With _empty
                    ' Assigned through setters on a fresh instance. String.Empty differs from the
                    ' default Nothing, so these assignments raise notifications on the shared
                    ' instance.
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .TransactionTransferDetailID = Int64.MinValue
                    .TransactionTransferID = Int64.MinValue
                    .ItemID = Int64.MinValue
                    .ItemType = String.Empty
                    .TransferQty = Double.MinValue
                    .TransferCost = Decimal.MinValue
                    .TransferUnit1 = String.Empty
                    .TransferUnit2 = String.Empty
                    .TransferUnit3 = String.Empty
                    .TransferQty1 = Double.MinValue
                    .TransferQty2 = Double.MinValue
                    .TransferQty3 = Double.MinValue
                    .OriginalTransferQty = Double.MinValue
                    .Comment = String.Empty
                    .TransferUnitCost = Decimal.MinValue
                    ' Nothing converts to False, which equals the default, so these assignments
                    ' change nothing and raise no event.
                    .StocktakeUnit1ReadOnly = Nothing
                    .StocktakeUnit2ReadOnly = Nothing
                    .ReportingUnit = String.Empty
                    ' Assigning Nothing over no value leaves the setter's condition False.
                    .VendorID = Nothing
                    .OnHandQty = Double.MinValue
                    .YcfSendingStore = Double.MinValue
                    .YcfReceivingStore = Double.MinValue
                    .IsIngredient = Nothing
                End With
            End If
            ' Every call after the first returns this same object, not a new sentinel.
            Return _empty
        End Get
    End Property
#End Region


#Region "PropertyInfoCollection"
    ''' <summary>
    ''' Builds a new collection on each call, listing properties in the same order as Items.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim propertyInfoList As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim t As Type = GetType(TransactionTransferDetail)
        ' Type.GetProperty returns Nothing for an unknown name, so renaming a property without
        ' updating its string here adds a Nothing entry.
        propertyInfoList.Add(t.GetProperty("ItemCode"))
        propertyInfoList.Add(t.GetProperty("Description"))
        propertyInfoList.Add(t.GetProperty("TransactionTransferDetailID"))
        propertyInfoList.Add(t.GetProperty("TransactionTransferID"))
        propertyInfoList.Add(t.GetProperty("ItemID"))
        propertyInfoList.Add(t.GetProperty("ItemType"))
        propertyInfoList.Add(t.GetProperty("TransferQty"))
        propertyInfoList.Add(t.GetProperty("TransferCost"))
        propertyInfoList.Add(t.GetProperty("TransferUnit1"))
        propertyInfoList.Add(t.GetProperty("TransferUnit2"))
        propertyInfoList.Add(t.GetProperty("TransferUnit3"))
        propertyInfoList.Add(t.GetProperty("TransferQty1"))
        propertyInfoList.Add(t.GetProperty("TransferQty2"))
        propertyInfoList.Add(t.GetProperty("TransferQty3"))
        propertyInfoList.Add(t.GetProperty("OriginalTransferQty"))
        propertyInfoList.Add(t.GetProperty("Comment"))
        propertyInfoList.Add(t.GetProperty("TransferUnitCost"))
        propertyInfoList.Add(t.GetProperty("StocktakeUnit1ReadOnly"))
        propertyInfoList.Add(t.GetProperty("StocktakeUnit2ReadOnly"))
        propertyInfoList.Add(t.GetProperty("ReportingUnit"))
        propertyInfoList.Add(t.GetProperty("VendorID"))
        propertyInfoList.Add(t.GetProperty("OnHandQty"))
        propertyInfoList.Add(t.GetProperty("YcfSendingStore"))
        propertyInfoList.Add(t.GetProperty("YcfReceivingStore"))
        propertyInfoList.Add(t.GetProperty("IsIngredient"))
        Return propertyInfoList
    End Function

    ''' <summary>
    ''' Returns exactly the same list, so reader column names are assumed to match property names
    ''' one for one, as the reader constructor also expects.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region


End Class

' Holds one row of inventory movement figures for a store and item group. It covers opening and
' closing stock with several related value columns, purchases, waste, transfers in and out, usage,
' sales with quantities and amounts under four further headings, variance, shipped and net
' amounts. An instance is filled in one of three ways: from the current row of a data reader, from
' a dictionary keyed by property name, or from positional constructor arguments. It is read back
' through typed properties or through the Items dictionary. Items is built lazily and cached in
' _items, and every setter that changes a value clears that cache and then calls
' OnPropertyChanged. The shared Empty instance and the reflection lists from PropertyInformation
' spell the same property names as the setters, constructors and Items keys, so a name has to
' change in all of them together.
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace Welmera

''' <summary>
''' Domain class for InventoryMovementExport.
''' </summary>
<Serializable()> _
Public Class InventoryMovementExport
	Inherits EntityBase

#Region " Fields "

	''' <summary>
	''' Every backing field carries DebuggerBrowsable Never, which hides it from debugger variable
	''' windows so that only the public property of the same name is shown. The fields are the only
	''' store of the data. The constructors write them directly without going through the setters.
	''' </summary>
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _entityId As Int64
	''' <summary>
	''' String fields start as Nothing on an instance made with the parameterless constructor. The
	''' reader constructor passes Nothing as its fallback for strings, while the dictionary
	''' constructor and Empty use String.Empty, so both Nothing and an empty string can appear here.
	''' </summary>
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _entity As String
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _storeNumber As String
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _city As String
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _ownership As String
	''' <summary>
	''' Decimal fields start at zero with the parameterless constructor. Every other path that fills
	''' them uses Decimal.MinValue as its fallback or Empty value, so a check against zero does not
	''' detect a figure that was left at its fallback.
	''' </summary>
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _openingStock As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _openingStockValue As Decimal
	''' <summary>
	''' Held as Decimal like the quantities and values, so it keeps up to 28 significant digits with
	''' no binary rounding, and nothing in this class rounds or rescales it.
	''' </summary>
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _openingStockMAC As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _openingStockDBMAC As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _openingStockDBCalValue As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _purchase As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _purchaseValue As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _waste As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _wasteValue As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _transferIn As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _transferInValue As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _transferOut As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _transferOutValue As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _closingStock As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _closingStockValue As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _closingStockMAC As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _closingStockDBMAC As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _closingStockDBCalValue As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _used As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _usedValue As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _sold As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _soldValue As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _soldQtyRalvefen As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _soldAmountRalvefen As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _soldQtyMarkout As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _soldAmountMarkout As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _soldQtyPartner As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _soldAmountPartner As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _soldQtySampling As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _soldAmountSampling As Decimal
	''' <summary>
	''' Decimal can be negative, and nothing in the class restricts the sign of this or any other
	''' figure.
	''' </summary>
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _variance As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _varianceValue As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _shippedAmt As Decimal
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _netAmount As Decimal
	''' <summary>
	''' An Int64 like _entityId. It gets the same Int64.MinValue fallback in the reader and
	''' dictionary constructors and the same Int64.MinValue value in Empty.
	''' </summary>
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _groupId As Int64
	<Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _itemGroup As String

    ''' <summary>
    ''' Shared by all instances, it holds the single object that the Empty property hands out, built
    ''' on first access. Because it is Shared, it is not part of any instance's serialized state.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerBrowsable(Global.System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As InventoryMovementExport

    ''' <summary>
    ''' Cache for the Items property. Nothing means the dictionary has not been built since
    ''' construction or since the last changed property. The field is not marked NonSerialized, so
    ''' under the class's Serializable attribute a built cache is serialized along with the data
    ''' fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Properties "

	''' <summary>
	''' Gets or sets the entity id.
	''' </summary>
	Public Overridable Property EntityId() As Int64
		Get
			Return _entityId
		End Get
		Set(ByVal value As Int64)
			' Nullable.Equals widens both Int64 values to Nullable(Of Int64) and compares them by
			' value. Assigning the current value again therefore does nothing at all: no field
			' write, no cache reset and no OnPropertyChanged call.
			If Nullable.Equals(_entityId, value) = False Then
				_entityId = value
		        ' The text passed is the property's own name, and nothing checks the two against
		        ' each other. Renaming the property means renaming this text as well.
                ' Items builds its dictionary once and keeps it. Clearing the cache here is what
                ' makes the next read of Items pick up the new value. A setter without this line
                ' would leave Items returning the old value until some other property changed.
		        _items = Nothing
                OnPropertyChanged("EntityId")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the entity.
	''' </summary>
	Public Overridable Property Entity() As String
		Get
			Return _entity
		End Get
		Set(ByVal value As String)
			' String.Equals here is the shared two-argument form, which compares ordinally and
			' case-sensitively and treats Nothing as equal only to Nothing. Changing "North" to
			' "north", or Nothing to String.Empty, therefore counts as a change and clears the
			' cache.
			If String.Equals(_entity, value) = False Then
				_entity = value
		        _items = Nothing
                ' The field is written and the cache cleared before OnPropertyChanged is called.
                ' Any handler that reacts by reading Entity or Items therefore sees the new value
                ' and a dictionary rebuilt from it.
                OnPropertyChanged("Entity")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the storenumber.
	''' </summary>
	Public Overridable Property StoreNumber() As String
		Get
			Return _storeNumber
		End Get
		Set(ByVal value As String)
			' Store numbers are kept as text, so "007" and "7" are different values here, and
			' switching between them is treated as a change. No trimming or padding is applied
			' before the comparison.
			If String.Equals(_storeNumber, value) = False Then
				_storeNumber = value
		        _items = Nothing
                OnPropertyChanged("StoreNumber")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the city.
	''' </summary>
	Public Overridable Property City() As String
		Get
			Return _city
		End Get
		Set(ByVal value As String)
			If String.Equals(_city, value) = False Then
				_city = value
		        _items = Nothing
                OnPropertyChanged("City")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the ownership.
	''' </summary>
	Public Overridable Property Ownership() As String
		Get
			Return _ownership
		End Get
		Set(ByVal value As String)
			If String.Equals(_ownership, value) = False Then
				_ownership = value
		        _items = Nothing
                OnPropertyChanged("Ownership")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the openingstock.
	''' </summary>
	Public Overridable Property OpeningStock() As Decimal
		Get
			Return _openingStock
		End Get
		Set(ByVal value As Decimal)
			' Decimal equality ignores scale, so 1.0 and 1.00 compare equal. Setting 1.00 over a
			' stored 1.0 is skipped entirely, and the field keeps its old scale of one decimal
			' place.
			If Nullable.Equals(_openingStock, value) = False Then
				_openingStock = value
		        _items = Nothing
                OnPropertyChanged("OpeningStock")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the openingstockvalue.
	''' </summary>
	Public Overridable Property OpeningStockValue() As Decimal
		Get
			Return _openingStockValue
		End Get
		Set(ByVal value As Decimal)
			' No setter range-checks its input. Negative figures and Decimal.MinValue itself are
			' accepted and stored exactly like any other value.
			If Nullable.Equals(_openingStockValue, value) = False Then
				_openingStockValue = value
		        _items = Nothing
                OnPropertyChanged("OpeningStockValue")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the openingstockmac.
	''' </summary>
	Public Overridable Property OpeningStockMAC() As Decimal
		Get
			Return _openingStockMAC
		End Get
		Set(ByVal value As Decimal)
			If Nullable.Equals(_openingStockMAC, value) = False Then
				_openingStockMAC = value
		        _items = Nothing
                OnPropertyChanged("OpeningStockMAC")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the openingstockdbmac.
	''' </summary>
	Public Overridable Property OpeningStockDBMAC() As Decimal
		Get
			Return _openingStockDBMAC
		End Get
		Set(ByVal value As Decimal)
			If Nullable.Equals(_openingStockDBMAC, value) = False Then
				_openingStockDBMAC = value
		        _items = Nothing
                OnPropertyChanged("OpeningStockDBMAC")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the openingstockdbcalvalue.
	''' </summary>
	Public Overridable Property OpeningStockDBCalValue() As Decimal
		Get
			Return _openingStockDBCalValue
		End Get
		Set(ByVal value As Decimal)
			If Nullable.Equals(_openingStockDBCalValue, value) = False Then
				_openingStockDBCalValue = value
		        _items = Nothing
                OnPropertyChanged("OpeningStockDBCalValue")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the Purchase.
	''' </summary>
	Public Overridable Property Purchase() As Decimal
		Get
			Return _purchase
		End Get
		Set(ByVal value As Decimal)
			If Nullable.Equals(_purchase, value) = False Then
				_purchase = value
		        _items = Nothing
                OnPropertyChanged("Purchase")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the PurchaseValue.
	''' </summary>
	Public Overridable Property PurchaseValue() As Decimal
		Get
			Return _purchaseValue
		End Get
		Set(ByVal value As Decimal)
			If Nullable.Equals(_purchaseValue, value) = False Then
				_purchaseValue = value
		        _items = Nothing
                OnPropertyChanged("PurchaseValue")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the Waste.
	''' </summary>
	Public Overridable Property Waste() As Decimal
		Get
			Return _waste
		End Get
		Set(ByVal value As Decimal)
			If Nullable.Equals(_waste, value) = False Then
				_waste = value
		        _items = Nothing
                OnPropertyChanged("Waste")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the Wastevalue.
	''' </summary>
	Public Overridable Property WasteValue() As Decimal
		Get
			Return _wasteValue
		End Get
		Set(ByVal value As Decimal)
			If Nullable.Equals(_wasteValue, value) = False Then
				_wasteValue = value
		        _items = Nothing
                OnPropertyChanged("WasteValue")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the transferin.
	''' </summary>
	Public Overridable Property TransferIn() As Decimal
		Get
			Return _transferIn
		End Get
		Set(ByVal value As Decimal)
			' Quantity and value come in pairs, such as TransferIn and TransferInValue, but each
			' has its own setter. Updating both raises two OnPropertyChanged calls, and the second
			' clear of _items finds it already Nothing unless Items was read in between.
			If Nullable.Equals(_transferIn, value) = False Then
				_transferIn = value
		        _items = Nothing
                OnPropertyChanged("TransferIn")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the transferinvalue
	''' </summary>
	Public Overridable Property TransferInValue() As Decimal
		Get
			Return _transferInValue
		End Get
		Set(ByVal value As Decimal)
			If Nullable.Equals(_transferInValue, value) = False Then
				_transferInValue = value
		        _items = Nothing
                OnPropertyChanged("TransferInValue")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the TransferOut
	''' </summary>
	Public Overridable Property TransferOut() As Decimal
		Get
			Return _transferOut
		End Get
		Set(ByVal value As Decimal)
			If Nullable.Equals(_transferOut, value) = False Then
				_transferOut = value
		        _items = Nothing
                OnPropertyChanged("TransferOut")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the Transferoutvalue.
	''' </summary>
	Public Overridable Property TransferOutValue() As Decimal
		Get
			Return _transferOutValue
		End Get
		Set(ByVal value As Decimal)
			' Transfer figures are stored as given, whatever sign the source uses. Any sign
			' convention comes from the data, not from this class.
			If Nullable.Equals(_transferOutValue, value) = False Then
				_transferOutValue = value
		        _items = Nothing
                OnPropertyChanged("TransferOutValue")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the ClosingStock.
	''' </summary>
	Public Overridable Property ClosingStock() As Decimal
		Get
			Return _closingStock
		End Get
		Set(ByVal value As Decimal)
			If Nullable.Equals(_closingStock, value) = False Then
				_closingStock = value
		        _items = Nothing
                OnPropertyChanged("ClosingStock")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the Closingstockvalue.
	''' </summary>
	Public Overridable Property ClosingStockValue() As Decimal
		Get
			Return _closingStockValue
		End Get
		Set(ByVal value As Decimal)
			If Nullable.Equals(_closingStockValue, value) = False Then
				_closingStockValue = value
		        _items = Nothing
                OnPropertyChanged("ClosingStockValue")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the closingstockmac.
	''' </summary>
	Public Overridable Property ClosingStockMAC() As Decimal
		Get
			Return _closingStockMAC
		End Get
		Set(ByVal value As Decimal)
			If Nullable.Equals(_closingStockMAC, value) = False Then
				_closingStockMAC = value
		        _items = Nothing
                OnPropertyChanged("ClosingStockMAC")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the closingstockdbmac.
	''' </summary>
	Public Overridable Property ClosingStockDBMAC() As Decimal
		Get
			Return _closingStockDBMAC
		End Get
		Set(ByVal value As Decimal)
			If Nullable.Equals(_closingStockDBMAC, value) = False Then
				_closingStockDBMAC = value
		        _items = Nothing
                OnPropertyChanged("ClosingStockDBMAC")
			End If
		End Set
	End Property

    ''' <summary>
    ''' Gets or sets the closingstockdbcalvalue.
    ''' </summary>
    Public Overridable Property ClosingStockDBCalValue() As Decimal
        Get
            Return _closingStockDBCalValue
        End Get
        Set(ByVal value As Decimal)
            If Nullable.Equals(_closingStockDBCalValue, value) = False Then
                _closingStockDBCalValue = value
                _items = Nothing
                OnPropertyChanged("ClosingStockDBCalValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Used.
    ''' </summary>
    Public Overridable Property Used() As Decimal
        Get
            Return _used
        End Get
        Set(ByVal value As Decimal)
            If Nullable.Equals(_used, value) = False Then
                _used = value
                _items = Nothing
                OnPropertyChanged("Used")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Usedvalue.
    ''' </summary>
    Public Overridable Property UsedValue() As Decimal
        Get
            Return _usedValue
        End Get
        Set(ByVal value As Decimal)
            If Nullable.Equals(_usedValue, value) = False Then
                _usedValue = value
                _items = Nothing
                OnPropertyChanged("UsedValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Sold.
    ''' </summary>
    Public Overridable Property Sold() As Decimal
        Get
            Return _sold
        End Get
        Set(ByVal value As Decimal)
            ' Sold and SoldValue sit alongside the four per-heading quantity and amount pairs
            ' below. The class never checks that the headings add up to Sold, so any such relation
            ' holds only if the source data keeps it.
            If Nullable.Equals(_sold, value) = False Then
                _sold = value
                _items = Nothing
                OnPropertyChanged("Sold")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Soldvalue.
    ''' </summary>
    Public Overridable Property SoldValue() As Decimal
        Get
            Return _soldValue
        End Get
        Set(ByVal value As Decimal)
            If Nullable.Equals(_soldValue, value) = False Then
                _soldValue = value
                _items = Nothing
                OnPropertyChanged("SoldValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the SoldQtyRalvefen.
    ''' </summary>
    Public Overridable Property SoldQtyRalvefen() As Decimal
        Get
            Return _soldQtyRalvefen
        End Get
        Set(ByVal value As Decimal)
            ' SoldQtyRalvefen is spelled identically as a key in the reader constructor, the
            ' dictionary constructor, Items and PropertyInformation, as well as in the text passed
            ' here. Every one of those places must change together for the name to keep matching.
            If Nullable.Equals(_soldQtyRalvefen, value) = False Then
                _soldQtyRalvefen = value
                _items = Nothing
                OnPropertyChanged("SoldQtyRalvefen")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the SoldAmountRalvefen.
    ''' </summary>
    Public Overridable Property SoldAmountRalvefen() As Decimal
        Get
            Return _soldAmountRalvefen
        End Get
        Set(ByVal value As Decimal)
            If Nullable.Equals(_soldAmountRalvefen, value) = False Then
                _soldAmountRalvefen = value
                _items = Nothing
                OnPropertyChanged("SoldAmountRalvefen")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the SoldQtyMarkout.
    ''' </summary>
    Public Overridable Property SoldQtyMarkout() As Decimal
        Get
            Return _soldQtyMarkout
        End Get
        Set(ByVal value As Decimal)
            If Nullable.Equals(_soldQtyMarkout, value) = False Then
                _soldQtyMarkout = value
                _items = Nothing
                OnPropertyChanged("SoldQtyMarkout")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the SoldAmountMarkout.
    ''' </summary>
    Public Overridable Property SoldAmountMarkout() As Decimal
        Get
            Return _soldAmountMarkout
        End Get
        Set(ByVal value As Decimal)
            If Nullable.Equals(_soldAmountMarkout, value) = False Then
                _soldAmountMarkout = value
                _items = Nothing
                OnPropertyChanged("SoldAmountMarkout")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the SoldQtyPartner.
    ''' </summary>
    Public Overridable Property SoldQtyPartner() As Decimal
        Get
            Return _soldQtyPartner
        End Get
        Set(ByVal value As Decimal)
            If Nullable.Equals(_soldQtyPartner, value) = False Then
                _soldQtyPartner = value
                _items = Nothing
                OnPropertyChanged("SoldQtyPartner")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the SoldAmountPartner.
    ''' </summary>
    Public Overridable Property SoldAmountPartner() As Decimal
        Get
            Return _soldAmountPartner
        End Get
        Set(ByVal value As Decimal)
            If Nullable.Equals(_soldAmountPartner, value) = False Then
                _soldAmountPartner = value
                _items = Nothing
                OnPropertyChanged("SoldAmountPartner")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the SoldQtySampling.
    ''' </summary>
    Public Overridable Property SoldQtySampling() As Decimal
        Get
            Return _soldQtySampling
        End Get
        Set(ByVal value As Decimal)
            If Nullable.Equals(_soldQtySampling, value) = False Then
                _soldQtySampling = value
                _items = Nothing
                OnPropertyChanged("SoldQtySampling")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the SoldAmountSampling.
    ''' </summary>
    Public Overridable Property SoldAmountSampling() As Decimal
        Get
            Return _soldAmountSampling
        End Get
        Set(ByVal value As Decimal)
            If Nullable.Equals(_soldAmountSampling, value) = False Then
                _soldAmountSampling = value
                _items = Nothing
                OnPropertyChanged("SoldAmountSampling")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the variance.
    ''' </summary>
    Public Overridable Property Variance() As Decimal
        Get
            Return _variance
        End Get
        Set(ByVal value As Decimal)
            ' Variance is stored, not computed. Opening 10, purchases 5 and closing 12, for
            ' example, would not by themselves give Variance any value here, and changing one of
            ' those figures leaves Variance as it was.
            If Nullable.Equals(_variance, value) = False Then
                _variance = value
                _items = Nothing
                OnPropertyChanged("Variance")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the varianceValue.
    ''' </summary>
    Public Overridable Property VarianceValue() As Decimal
        Get
            Return _varianceValue
        End Get
        Set(ByVal value As Decimal)
            If Nullable.Equals(_varianceValue, value) = False Then
                _varianceValue = value
                _items = Nothing
                OnPropertyChanged("VarianceValue")
            End If
        End Set
    End Property


	''' <summary>
	''' Gets or sets the shippedamt.
	''' </summary>
	Public Overridable Property ShippedAmt() As Decimal
		Get
			Return _shippedAmt
		End Get
		Set(ByVal value As Decimal)
			If Nullable.Equals(_shippedAmt, value) = False Then
				_shippedAmt = value
		        _items = Nothing
                OnPropertyChanged("ShippedAmt")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the netamount.
	''' </summary>
	Public Overridable Property NetAmount() As Decimal
		Get
			Return _netAmount
		End Get
		Set(ByVal value As Decimal)
			' NetAmount is likewise stored independently of ShippedAmt and the sold amounts, so a
			' changed ShippedAmt leaves NetAmount untouched.
			If Nullable.Equals(_netAmount, value) = False Then
				_netAmount = value
		        _items = Nothing
                OnPropertyChanged("NetAmount")
			End If
		End Set
	End Property

    ''' <summary>
    ''' Gets or sets the group id.
    ''' </summary>
    Public Overridable Property GroupId() As Int64
        Get
            Return _groupId
        End Get
        Set(ByVal value As Int64)
            ' GroupId and ItemGroup are separate fields with separate change checks, so setting
            ' one never updates the other to match.
            If Nullable.Equals(_groupId, value) = False Then
                _groupId = value
                _items = Nothing
                OnPropertyChanged("GroupId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the itemgroup.
    ''' </summary>
    Public Overridable Property ItemGroup() As String
        Get
            Return _itemGroup
        End Get
        Set(ByVal value As String)
            If String.Equals(_itemGroup, value) = False Then
                _itemGroup = value
                _items = Nothing
                OnPropertyChanged("ItemGroup")
            End If
        End Set
    End Property

#End Region

#Region " Constructor "

	''' <summary>
    ''' Creates an empty instance of InventoryMovementExport.
	''' </summary>
	Public Sub New()
	' Leaves every field at its type default: zero for the Decimal and Int64 fields and Nothing
	' for the strings. These differ from the Int64.MinValue, Decimal.MinValue and String.Empty
	' values that Empty assigns afterwards.
	MyBase.New()		
        
	End Sub

	''' <summary>
    ''' Creates an instance of InventoryMovementExport with values.
	''' </summary>
	Public Sub New(entityId As Int64,
                   entity As String,
                   storeNumber As String,
                   city As String,
                   ownership As String,
                   openingStock As Decimal,
                   openingStockValue As Decimal,
                   openingStockMAC As Decimal,
                   openingStockDBMAC As Decimal,
                   openingStockDBCalValue As Decimal,
                   purchase As Decimal,
                   purchaseValue As Decimal,
                   waste As Decimal,
                   wasteValue As Decimal,
                   transferIn As Decimal,
                   transferInValue As Decimal,
                   transferOut As Decimal,
                   transferOutValue As Decimal,
                   closingStock As Decimal,
                   closingStockValue As Decimal,
                   closingStockMAC As Decimal,
                   closingStockDBMAC As Decimal,
                   closingStockDBCalValue As Decimal,
                   used As Decimal,
                   usedValue As Decimal,
                   sold As Decimal,
                   soldValue As Decimal,
                   soldQtyRalvefen As Decimal,
                   soldAmountRalvefen As Decimal,
                   soldQtyMarkout As Decimal,
                   soldAmountMarkout As Decimal,
                   soldQtyPartner As Decimal,
                   soldAmountPartner As Decimal,
                   soldQtySampling As Decimal,
                   soldAmountSampling As Decimal,
                   variance As Decimal,
                   varianceValue As Decimal,
                   shippedAmt As Decimal,
                   netAmount As Decimal,
                   groupId as Int64,
                   itemGroup as string
                  )
	' The constructor takes forty-one positional arguments, with long runs of adjacent Decimal
	' parameters. Swapping two of them still compiles and silently stores each figure in the
	' other's field.
	MyBase.New()		
       
		' Each field is written straight from its argument without any comparison. None of the
		' Overridable setters runs during construction, no OnPropertyChanged call happens, and
		' _items stays Nothing until Items is first read.
		_entityId = entityId
		_entity = entity
		_storeNumber = storeNumber
		_city = city
		_ownership = ownership
		_openingStock = openingStock
		_openingStockValue = openingStockValue
		_openingStockMAC = openingStockMAC
		_openingStockDBMAC = openingStockDBMAC
		_openingStockDBCalValue = openingStockDBCalValue
		_purchase = purchase
		_purchaseValue = purchaseValue
		_waste = waste
		_wasteValue = wasteValue
		_transferIn = transferIn
		_transferInValue = transferInValue
		_transferOut = transferOut
		_transferOutValue = transferOutValue
		_closingStock = closingStock
		_closingStockValue = closingStockValue
		_closingStockMAC = closingStockMAC
		_closingStockDBMAC = closingStockDBMAC
		_closingStockDBCalValue = closingStockDBCalValue
        _used = used
        _usedValue = usedValue
        _sold = sold
        _soldValue = soldValue
		_soldQtyRalvefen = soldQtyRalvefen
        _soldAmountRalvefen = soldAmountRalvefen
        _soldQtyMarkout = soldQtyMarkout
        _soldAmountMarkout = soldAmountMarkout
        _soldQtyPartner = soldQtyPartner
        _soldAmountPartner = soldAmountPartner
        _soldQtySampling = soldQtySampling
        _soldAmountSampling = soldAmountSampling
		_variance = variance
        _varianceValue = varianceValue
		_shippedAmt = shippedAmt
		_netAmount = netAmount
        _groupId = groupId
        _itemGroup = itemGroup
	End Sub

	''' <summary>
    ''' Creates an instance of InventoryMovementExport with values from data reader.
	''' </summary>
	Public Sub New(reader As IDataReader)
	    ' Passes True, so the reader is closed as soon as this one object is filled. A caller that
	    ' walks several rows with the same reader needs the two-argument overload with False.
	    Me.New(reader, True)
	End Sub

	''' <summary>
    ''' Creates an instance of InventoryMovementExport with values from data reader and optionally closes the reader.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		' Each call passes the column name, which matches the property name, and a typed fallback:
		' Int64.MinValue for the ids, Decimal.MinValue for the figures and Nothing for the
		' strings. This constructor never calls reader.Read or advances the reader itself.
		_entityId = DataHelper.TryGetValueFromReader(reader, "EntityId", Int64.MinValue)
		' CStr(Nothing) gives the fallback the String type while keeping its value Nothing. Where
		' the fallback is used, a string stays Nothing on this path but becomes String.Empty
		' through the dictionary constructor.
		_entity = DataHelper.TryGetValueFromReader(reader, "Entity", CStr(Nothing))
		_storeNumber = DataHelper.TryGetValueFromReader(reader, "StoreNumber", CStr(Nothing))
		_city = DataHelper.TryGetValueFromReader(reader, "City", CStr(Nothing))
		_ownership = DataHelper.TryGetValueFromReader(reader, "Ownership", CStr(Nothing))
		_openingStock = DataHelper.TryGetValueFromReader(reader, "OpeningStock", Decimal.MinValue)
		_openingStockValue = DataHelper.TryGetValueFromReader(reader, "OpeningStockValue", Decimal.MinValue)
		_openingStockMAC = DataHelper.TryGetValueFromReader(reader, "OpeningStockMAC", Decimal.MinValue)
		_openingStockDBMAC = DataHelper.TryGetValueFromReader(reader, "OpeningStockDBMAC", Decimal.MinValue)
		_openingStockDBCalValue = DataHelper.TryGetValueFromReader(reader, "OpeningStockDBCalValue", Decimal.MinValue)
		_purchase = DataHelper.TryGetValueFromReader(reader, "Purchase", Decimal.MinValue)
		_purchaseValue = DataHelper.TryGetValueFromReader(reader, "PurchaseValue", Decimal.MinValue)
		_waste = DataHelper.TryGetValueFromReader(reader, "Waste", Decimal.MinValue)
		_wasteValue = DataHelper.TryGetValueFromReader(reader, "WasteValue", Decimal.MinValue)
		_transferIn = DataHelper.TryGetValueFromReader(reader, "TransferIn", Decimal.MinValue)
		_transferInValue = DataHelper.TryGetValueFromReader(reader, "TransferInValue", Decimal.MinValue)
		_transferOut = DataHelper.TryGetValueFromReader(reader, "TransferOut", Decimal.MinValue)
		_transferOutValue = DataHelper.TryGetValueFromReader(reader, "TransferOutValue", Decimal.MinValue)
		_closingStock = DataHelper.TryGetValueFromReader(reader, "ClosingStock", Decimal.MinValue)
		_closingStockValue = DataHelper.TryGetValueFromReader(reader, "ClosingStockValue", Decimal.MinValue)
		_closingStockMAC = DataHelper.TryGetValueFromReader(reader, "ClosingStockMAC", Decimal.MinValue)
		_closingStockDBMAC = DataHelper.TryGetValueFromReader(reader, "ClosingStockDBMAC", Decimal.MinValue)
        _closingStockDBCalValue = DataHelper.TryGetValueFromReader(reader, "ClosingStockDBCalValue", Decimal.MinValue)
        _used = DataHelper.TryGetValueFromReader(reader, "Used", Decimal.MinValue)
        _usedValue = DataHelper.TryGetValueFromReader(reader, "UsedValue", Decimal.MinValue)
        _sold = DataHelper.TryGetValueFromReader(reader, "Sold", Decimal.MinValue)
        _soldValue = DataHelper.TryGetValueFromReader(reader, "SoldValue", Decimal.MinValue)
        _soldQtyRalvefen = DataHelper.TryGetValueFromReader(reader, "SoldQtyRalvefen", Decimal.MinValue)
        _soldAmountRalvefen = DataHelper.TryGetValueFromReader(reader, "SoldAmountRalvefen", Decimal.MinValue)
        _soldQtyMarkout = DataHelper.TryGetValueFromReader(reader, "SoldQtyMarkout", Decimal.MinValue)
        _soldAmountMarkout = DataHelper.TryGetValueFromReader(reader, "SoldAmountMarkout", Decimal.MinValue)
        _soldQtyPartner = DataHelper.TryGetValueFromReader(reader, "SoldQtyPartner", Decimal.MinValue)
        _soldAmountPartner = DataHelper.TryGetValueFromReader(reader, "SoldAmountPartner", Decimal.MinValue)
        _soldQtySampling = DataHelper.TryGetValueFromReader(reader, "SoldQtySampling", Decimal.MinValue)
        _soldAmountSampling = DataHelper.TryGetValueFromReader(reader, "SoldAmountSampling", Decimal.MinValue)
        _variance = DataHelper.TryGetValueFromReader(reader, "Variance", Decimal.MinValue)
        _varianceValue = DataHelper.TryGetValueFromReader(reader, "VarianceValue", Decimal.MinValue)
		_shippedAmt = DataHelper.TryGetValueFromReader(reader, "ShippedAmt", Decimal.MinValue)
		_netAmount = DataHelper.TryGetValueFromReader(reader, "NetAmount", Decimal.MinValue)
        _groupId = DataHelper.TryGetValueFromReader(reader, "GroupId", Int64.MinValue)
        _itemGroup = DataHelper.TryGetValueFromReader(reader, "ItemGroup", CStr(Nothing))
		
		' The reader is closed only after every column lookup above has run, since later lookups
		' cannot read from a closed reader. With closeAfterRead set to False the reader is left
		' open and stays with the caller.
		If closeAfterRead Then
		    reader.Close()
		End If
	End Sub

	''' <summary>
    ''' Creates an instance of InventoryMovementExport with values from a dictionary.
	''' </summary>
	Public Sub New(dictionary As IDictionary)
		' Looks up the same names as the reader constructor, this time in a non-generic
		' IDictionary. The Items dictionary of another instance carries a key for every name
		' looked up here, so it can be passed straight in. Strings get String.Empty as their
		' fallback instead of Nothing.
		_entityId = DataHelper.TryGetValueFromDictionary(dictionary, "EntityId", Int64.MinValue)
		_entity = DataHelper.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
		_storeNumber = DataHelper.TryGetValueFromDictionary(dictionary, "StoreNumber", String.Empty)
		_city = DataHelper.TryGetValueFromDictionary(dictionary, "City", String.Empty)
		_ownership = DataHelper.TryGetValueFromDictionary(dictionary, "Ownership", String.Empty)
        _openingStock = DataHelper.TryGetValueFromDictionary(dictionary, "OpeningStock", Decimal.MinValue)
        _openingStockValue = DataHelper.TryGetValueFromDictionary(dictionary, "OpeningStockValue", Decimal.MinValue)
        _openingStockMAC = DataHelper.TryGetValueFromDictionary(dictionary, "OpeningStockMAC", Decimal.MinValue)
        _openingStockDBMAC = DataHelper.TryGetValueFromDictionary(dictionary, "OpeningStockDBMAC", Decimal.MinValue)
        _openingStockDBCalValue = DataHelper.TryGetValueFromDictionary(dictionary, "OpeningStockDBCalValue", Decimal.MinValue)
        _purchase = DataHelper.TryGetValueFromDictionary(dictionary, "Purchase", Decimal.MinValue)
        _purchaseValue = DataHelper.TryGetValueFromDictionary(dictionary, "PurchaseValue", Decimal.MinValue)
        _waste = DataHelper.TryGetValueFromDictionary(dictionary, "Waste", Decimal.MinValue)
        _wasteValue = DataHelper.TryGetValueFromDictionary(dictionary, "WasteValue", Decimal.MinValue)
        _transferIn = DataHelper.TryGetValueFromDictionary(dictionary, "TransferIn", Decimal.MinValue)
        _transferInValue = DataHelper.TryGetValueFromDictionary(dictionary, "TransferInValue", Decimal.MinValue)
        _transferOut = DataHelper.TryGetValueFromDictionary(dictionary, "TransferOut", Decimal.MinValue)
        _transferOutValue = DataHelper.TryGetValueFromDictionary(dictionary, "TransferOutValue", Decimal.MinValue)
        _closingStock = DataHelper.TryGetValueFromDictionary(dictionary, "ClosingStock", Decimal.MinValue)
        _closingStockValue = DataHelper.TryGetValueFromDictionary(dictionary, "ClosingStockValue", Decimal.MinValue)
        _closingStockMAC = DataHelper.TryGetValueFromDictionary(dictionary, "ClosingStockMAC", Decimal.MinValue)
        _closingStockDBMAC = DataHelper.TryGetValueFromDictionary(dictionary, "ClosingStockDBMAC", Decimal.MinValue)
        _closingStockDBCalValue = DataHelper.TryGetValueFromDictionary(dictionary, "ClosingStockDBCalValue", Decimal.MinValue)
        _used = DataHelper.TryGetValueFromDictionary(dictionary, "Used", Decimal.MinValue)
        _usedValue = DataHelper.TryGetValueFromDictionary(dictionary, "UsedValue", Decimal.MinValue)
        _sold = DataHelper.TryGetValueFromDictionary(dictionary, "Sold", Decimal.MinValue)
        _soldValue = DataHelper.TryGetValueFromDictionary(dictionary, "SoldValue", Decimal.MinValue)
        _soldQtyRalvefen = DataHelper.TryGetValueFromDictionary(dictionary, "SoldQtyRalvefen", Decimal.MinValue)
        _soldAmountRalvefen = DataHelper.TryGetValueFromDictionary(dictionary, "SoldAmountRalvefen", Decimal.MinValue)
        _soldQtyMarkout = DataHelper.TryGetValueFromDictionary(dictionary, "SoldQtyMarkout", Decimal.MinValue)
        _soldAmountMarkout = DataHelper.TryGetValueFromDictionary(dictionary, "SoldAmountMarkout", Decimal.MinValue)
        _soldQtyPartner = DataHelper.TryGetValueFromDictionary(dictionary, "SoldQtyPartner", Decimal.MinValue)
        _soldAmountPartner = DataHelper.TryGetValueFromDictionary(dictionary, "SoldAmountPartner", Decimal.MinValue)
        _soldQtySampling = DataHelper.TryGetValueFromDictionary(dictionary, "SoldQtySampling", Decimal.MinValue)
        _soldAmountSampling = DataHelper.TryGetValueFromDictionary(dictionary, "SoldAmountSampling", Decimal.MinValue)
        _variance = DataHelper.TryGetValueFromDictionary(dictionary, "Variance", Decimal.MinValue)
        _varianceValue = DataHelper.TryGetValueFromDictionary(dictionary, "VarianceValue", Decimal.MinValue)
        _shippedAmt = DataHelper.TryGetValueFromDictionary(dictionary, "ShippedAmt", Decimal.MinValue)
        _netAmount = DataHelper.TryGetValueFromDictionary(dictionary, "NetAmount", Decimal.MinValue)
        _groupId = DataHelper.TryGetValueFromDictionary(dictionary, "GroupId", Int64.MinValue)
        _itemGroup = DataHelper.TryGetValueFromDictionary(dictionary, "ItemGroup", String.Empty)
    End Sub

#End Region

#Region " Public Methods " 

    ''' <summary>
    ''' Returns a dictionary that represents the instance.
    ''' </summary>
    <Global.System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built only while _items is Nothing. After that, the same object is
            ' returned until a setter clears the field. An entry a caller adds to or changes in
            ' the returned dictionary therefore shows up in later reads of Items, while the fields
            ' themselves stay as they were.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Values are boxed copies of the fields at build time, added in the same order as
                ' the constructor parameters. Dictionary.Add throws ArgumentException on a
                ' repeated key, so each entry needs a name not already listed. EntityId 42, for
                ' example, is stored as a boxed Int64 42, not as an Integer.
                _items.Add("EntityId", _entityId)
                _items.Add("Entity", _entity)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("City", _city)
                _items.Add("Ownership", _ownership)
                _items.Add("OpeningStock", _openingStock)
                _items.Add("OpeningStockValue", _openingStockValue) 
                _items.Add("OpeningStockMAC", _openingStockMAC)
                _items.Add("OpeningStockDBMAC", _openingStockDBMAC)
                _items.Add("OpeningStockDBCalValue", _openingStockDBCalValue)
                _items.Add("Purchase", _purchase)
                _items.Add("PurchaseValue", _purchaseValue)
                _items.Add("Waste", _waste)
                _items.Add("WasteValue", _wasteValue)
                _items.Add("TransferIn", _transferIn)
                _items.Add("TransferInValue", _transferInValue)
                _items.Add("TransferOut", _transferOut)
                _items.Add("TransferOutValue", _transferOutValue)
                _items.Add("ClosingStock", _closingStock)
                _items.Add("ClosingStockValue", _closingStockValue)
                _items.Add("ClosingStockMAC", _closingStockMAC)
                _items.Add("ClosingStockDBMAC", _closingStockDBMAC)
                _items.Add("ClosingStockDBCalValue", _closingStockDBCalValue)
                _items.Add("Used", _used)
                _items.Add("UsedValue", _usedValue)
                _items.Add("Sold", _sold)
                _items.Add("SoldValue", _soldValue)
                _items.Add("SoldQtyRalvefen", _soldQtyRalvefen)
                _items.Add("SoldAmountRalvefen", _soldAmountRalvefen)
                _items.Add("SoldQtyMarkout", _soldQtyMarkout)
                _items.Add("SoldAmountMarkout", _soldAmountMarkout)
                _items.Add("SoldQtyPartner", _soldQtyPartner)
                _items.Add("SoldAmountPartner", _soldAmountPartner)
                _items.Add("SoldQtySampling", _soldQtySampling)
                _items.Add("SoldAmountSampling", _soldAmountSampling)
                _items.Add("Variance", _variance)
                _items.Add("VarianceValue", _varianceValue)
                _items.Add("ShippedAmt", _shippedAmt)
                _items.Add("NetAmount", _netAmount)
                ' GroupId is boxed as Int64 and ItemGroup as String. Each of the five string
                ' entries holds Nothing whenever its field is Nothing, so code casting values out
                ' of Items meets Nothing there.
                _items.Add("GroupId", _groupId)
                _items.Add("ItemGroup", _itemGroup)
            End If
            ' The cached dictionary itself is returned, not a copy.
            Return _items
        End Get
    End Property    
 
#End Region

    ''' <summary>
    ''' "Returns a new and empty instance of InventoryMovementExport. "
    ''' </summary>
    Public Shared ReadOnly Property Empty() As InventoryMovementExport
        Get
            ' The instance is built on the first call and reused after that. Every later call
            ' returns that same object, so a property set on it by one caller is seen by every
            ' other caller of Empty.
            If _empty Is Nothing Then
                ' The object is filled through a local variable and stored in _empty only after
                ' every property has been set.
                Dim emptyInstance As New InventoryMovementExport()
                With emptyInstance
                    ' Assignment goes through the setters, not the fields. Each new value differs
                    ' from the parameterless constructor's default, for example Decimal.MinValue
                    ' against 0 and String.Empty against Nothing. Every line therefore writes its
                    ' field, clears _items and calls OnPropertyChanged.
                    .EntityId = Int64.MinValue
                    .Entity = String.Empty
                    .StoreNumber = String.Empty
                    .City = String.Empty
                    .Ownership = String.Empty
                    .OpeningStock = Decimal.MinValue
                    .OpeningStockValue = Decimal.MinValue
                    .OpeningStockMAC = Decimal.MinValue
                    .OpeningStockDBMAC = Decimal.MinValue
                    .OpeningStockDBCalValue = Decimal.MinValue
                    .Purchase = Decimal.MinValue
                    .PurchaseValue = Decimal.MinValue
                    .Waste = Decimal.MinValue
                    .WasteValue = Decimal.MinValue
                    .TransferIn = Decimal.MinValue
                    .TransferInValue = Decimal.MinValue
                    .TransferOut = Decimal.MinValue
                    .TransferOutValue = Decimal.MinValue
                    .ClosingStock = Decimal.MinValue
                    .ClosingStockValue = Decimal.MinValue
                    .ClosingStockMAC = Decimal.MinValue
                    .ClosingStockDBMAC = Decimal.MinValue
                    .ClosingStockDBCalValue = Decimal.MinValue
                    .Used = Decimal.MinValue
                    .UsedValue = Decimal.MinValue
                    .Sold = Decimal.MinValue
                    .SoldValue = Decimal.MinValue
                    .SoldQtyRalvefen = Decimal.MinValue
                    .SoldAmountRalvefen = Decimal.MinValue
                    .SoldQtyMarkout = Decimal.MinValue
                    .SoldAmountMarkout = Decimal.MinValue
                    .SoldQtyPartner = Decimal.MinValue
                    .SoldAmountPartner = Decimal.MinValue
                    .SoldQtySampling = Decimal.MinValue
                    .SoldAmountSampling = Decimal.MinValue
                    .Variance = Decimal.MinValue
                    .VarianceValue = Decimal.MinValue
                    .ShippedAmt = Decimal.MinValue
                    .NetAmount = Decimal.MinValue
                    ' Int64.MinValue, Decimal.MinValue and String.Empty are the same fallbacks the
                    ' dictionary constructor passes. An instance built from a dictionary lacking
                    ' every key would therefore hold these same values, provided the helper
                    ' returns its fallback for a missing key.
                    .GroupId = Int64.MinValue
                    .ItemGroup = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' "Returns a collection of property informations of InventoryMovementExport."
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection is built on every call, listing properties in the same order as the
        ' constructor parameters and the Items keys. Type.GetProperty returns Nothing when no
        ' public property has the given name, so a renamed property left out of step here passes
        ' Nothing to Add instead of failing at the lookup.
        Dim propertyInfos As New PropertyInfoCollection()
        ' Items is not listed, so the collection covers only the forty-one data properties, each
        ' looked up on InventoryMovementExport itself.
        With GetType(InventoryMovementExport)
            propertyInfos.Add(.GetProperty("EntityId"))
            propertyInfos.Add(.GetProperty("Entity"))
            propertyInfos.Add(.GetProperty("StoreNumber"))
            propertyInfos.Add(.GetProperty("City"))
            propertyInfos.Add(.GetProperty("Ownership"))
            propertyInfos.Add(.GetProperty("OpeningStock"))
            propertyInfos.Add(.GetProperty("OpeningStockValue"))
            propertyInfos.Add(.GetProperty("OpeningStockMAC"))
            propertyInfos.Add(.GetProperty("OpeningStockDBMAC"))
            propertyInfos.Add(.GetProperty("OpeningStockDBCalValue"))
            propertyInfos.Add(.GetProperty("Purchase"))
            propertyInfos.Add(.GetProperty("PurchaseValue"))
            propertyInfos.Add(.GetProperty("Waste"))
            propertyInfos.Add(.GetProperty("WasteValue"))
            propertyInfos.Add(.GetProperty("TransferIn"))
            propertyInfos.Add(.GetProperty("TransferInValue"))
            propertyInfos.Add(.GetProperty("TransferOut"))
            propertyInfos.Add(.GetProperty("TransferOutValue"))
            propertyInfos.Add(.GetProperty("ClosingStock"))
            propertyInfos.Add(.GetProperty("ClosingStockValue"))
            propertyInfos.Add(.GetProperty("ClosingStockMAC"))
            propertyInfos.Add(.GetProperty("ClosingStockDBMAC"))
            propertyInfos.Add(.GetProperty("ClosingStockDBCalValue"))
            propertyInfos.Add(.GetProperty("Used"))
            propertyInfos.Add(.GetProperty("UsedValue"))
            propertyInfos.Add(.GetProperty("Sold"))
            propertyInfos.Add(.GetProperty("SoldValue"))
            propertyInfos.Add(.GetProperty("SoldQtyRalvefen"))
            propertyInfos.Add(.GetProperty("SoldAmountRalvefen"))
            propertyInfos.Add(.GetProperty("SoldQtyMarkout"))
            propertyInfos.Add(.GetProperty("SoldAmountMarkout"))
            propertyInfos.Add(.GetProperty("SoldQtyPartner"))
            propertyInfos.Add(.GetProperty("SoldAmountPartner"))
            propertyInfos.Add(.GetProperty("SoldQtySampling"))
            propertyInfos.Add(.GetProperty("SoldAmountSampling"))
            propertyInfos.Add(.GetProperty("Variance"))
            propertyInfos.Add(.GetProperty("VarianceValue"))
            propertyInfos.Add(.GetProperty("ShippedAmt"))
            propertyInfos.Add(.GetProperty("NetAmount")) 
            propertyInfos.Add(.GetProperty("GroupId"))
            propertyInfos.Add(.GetProperty("ItemGroup"))
        End With
        Return propertyInfos
    End Function

    ''' <summary>
    ''' "Returns a collection of property informations of InventoryMovementExport used for data readers."
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns exactly the list that PropertyInformation builds, as a fresh collection on each
        ' call. The reader path and the general path therefore describe the same properties in the
        ' same order.
        Return PropertyInformation()
    End Function

End Class

End Namespace

Imports System.ComponentModel
Imports System.Reflection
Imports RENVATEC.Utilities
Imports System.Data
Imports System.Xml.Serialization


''' <summary>
''' Summary business object to hold daily sales data per store type and state.
''' </summary>
<Serializable()> Public Class SummaryDailySales
    Inherits MxBusinessObject

    ''' <summary>
    ''' One object holds one day's figures for one store type. There are two sets of figures,
    ''' one for all stores and one for like-for-like stores. Each set has sales this year, sales
    ''' last year, budget this year and store count, nationally (NAT) and for NSW, WA, NT, QLD,
    ''' SA and VIC. That gives 56 figures. DebuggerBrowsable Never hides these backing fields in
    ''' the debugger, so only the properties are shown there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeType As String
    ''' <summary>
    ''' _salesDay has no initializer, so until a constructor assigns it, it holds the default Date
    ''' value, midnight on 1 January of year 1. The parameterless constructor never replaces that
    ''' value. This is why an object built that way differs from Empty and from objects built from a
    ''' row, reader or dictionary, which all use DATETIME_NULL instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesDay As Date
    ''' <summary>
    ''' Nothing assigned to a Decimal gives its default value, zero, so every figure starts at 0
    ''' before any constructor body runs.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesThisYearNAT As Decimal = Nothing
    ''' <summary>
    ''' The fields, the full constructor's parameters, the Items keys, the copy constructor, Empty
    ''' and the PropertyInformation entries all follow the sequence of this declaration list.
    ''' Placing a new figure at the same position in each of them keeps the lists easy to check
    ''' against one another line by line.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearNAT As Decimal = Nothing
    ''' <summary>
    ''' Each region has a budget for this year only. Neither set has a last-year budget field, and
    ''' no code in this class compares a budget with the sales figures.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetThisYearNAT As Decimal = Nothing
    ''' <summary>
    ''' Store counts are Decimal like the other figures. All 56 figures therefore share one type
    ''' through the constructors, Items and PropertyInformation, and a count read from a data
    ''' source is kept as read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCountNAT As Decimal = Nothing
    ''' <summary>
    ''' The NSW group repeats the NAT layout. No code in the class checks that the state figures add
    ''' up to the NAT figure, so NAT and the states are stored exactly as supplied and may disagree
    ''' with each other.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesThisYearNSW As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearNSW As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetThisYearNSW As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCountNSW As Decimal = Nothing
    ''' <summary>
    ''' The WA fields are figures 9 to 12 of the 56. The full constructor maps arguments by
    ''' position, so moving a group here without moving its parameters would not change which
    ''' argument fills which field.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesThisYearWA As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearWA As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetThisYearWA As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCountWA As Decimal = Nothing
    ''' <summary>
    ''' The NT fields are figures 13 to 16. As with every group, their property names double as the
    ''' column and key names used by the data constructors, so the region suffix must match exactly
    ''' in all places.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesThisYearNT As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearNT As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetThisYearNT As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCountNT As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesThisYearQLD As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearQLD As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetThisYearQLD As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCountQLD As Decimal = Nothing
    ''' <summary>
    ''' The SA fields are figures 21 to 24 and follow the same four-figure layout as every other
    ''' region.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesThisYearSA As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearSA As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetThisYearSA As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCountSA As Decimal = Nothing
    ''' <summary>
    ''' VIC is the last region of the all-store set, so _storeCountVIC is the 28th figure. The
    ''' like-store set that follows restarts at NAT with the same four-figure layout.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesThisYearVIC As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearVIC As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetThisYearVIC As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCountVIC As Decimal = Nothing
    ''' <summary>
    ''' A like-store field sits exactly 28 figures after its all-store counterpart. For example,
    ''' _salesThisYearNAT is figure 1 and _salesThisYearLikeStoreNAT is figure 29. Counting
    ''' StoreType and SalesDay as well, they are the 3rd and 31st entries in Items and
    ''' PropertyInformation, and the 3rd and 31st arguments of the full constructor.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesThisYearLikeStoreNAT As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearLikeStoreNAT As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetThisYearLikeStoreNAT As Decimal = Nothing
    ''' <summary>
    ''' The like-store count is stored independently of _storeCountNAT. Nothing requires it to be at
    ''' most the all-store count, so a larger value is kept as given.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCountLikeStoreNAT As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesThisYearLikeStoreNSW As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearLikeStoreNSW As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetThisYearLikeStoreNSW As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCountLikeStoreNSW As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesThisYearLikeStoreWA As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearLikeStoreWA As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetThisYearLikeStoreWA As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCountLikeStoreWA As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesThisYearLikeStoreNT As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearLikeStoreNT As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetThisYearLikeStoreNT As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCountLikeStoreNT As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesThisYearLikeStoreQLD As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearLikeStoreQLD As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetThisYearLikeStoreQLD As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCountLikeStoreQLD As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesThisYearLikeStoreSA As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearLikeStoreSA As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetThisYearLikeStoreSA As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCountLikeStoreSA As Decimal = Nothing
    ''' <summary>
    ''' The VIC like-store group, figures 53 to 56, closes the second set.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesThisYearLikeStoreVIC As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearLikeStoreVIC As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetThisYearLikeStoreVIC As Decimal = Nothing
    ''' <summary>
    ''' _storeCountLikeStoreVIC is the 56th and last figure. A new figure added after it must also
    ''' be added to the full constructor, each data constructor, the copy constructor, Items, Empty
    ''' and PropertyInformation. Each of those lists the fields one by one with no loop, so nothing
    ''' picks up a new field on its own.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeCountLikeStoreVIC As Decimal = Nothing

    ''' <summary>
    ''' StoreType is the only String value, and it may be Nothing or String.Empty depending on
    ''' how the object was built.
    ''' </summary>
    Public Overridable Property StoreType() As String
        Get
            ' The getter returns the field unchanged. No trimming, case change or substitution of
            ' String.Empty for Nothing is done, so callers comparing store types must handle both
            ' Nothing and an empty string themselves.
            Return _storeType
        End Get
        Set(ByVal value As String)
            ' Any string is accepted, including Nothing, String.Empty and whitespace. No check
            ' ties StoreType to a list of known store types.
            _storeType = value
            ' The cache is cleared on every assignment, even when the new value equals the old
            ' one, because there is no comparison. Every setter below repeats this pattern,
            ' and any new property must do the same or Items will miss it.
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' SalesDay is a Date value type, so it is never Nothing. An unknown day is held as
    ''' MxConstants.DATETIME_NULL by the row, reader and dictionary constructors and by Empty.
    ''' </summary>
    Public Overridable Property SalesDay() As Date
        Get
            ' The value is returned with whatever time of day it was given. Nothing here strips
            ' the time, so two values on the same calendar day with different times compare as
            ' unequal.
            Return _salesDay
        End Get
        Set(ByVal value As Date)
            ' No check is made on the date, so DATETIME_NULL, the default Date value and a future
            ' day are all stored as given.
            _salesDay = value
            ' The cache is cleared after the field is written, so the next Items read, whenever it
            ' comes, is built from the new value.
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Overridable lets a derived class intercept this property. The full, row, reader and
    ''' dictionary constructors write the fields directly and so never run an override. The copy
    ''' constructor and Empty assign through the properties, so they do run one.
    ''' </summary>
    Public Overridable Property SalesThisYearNAT() As Decimal
        Get
            Return _salesThisYearNAT
        End Get
        Set(ByVal value As Decimal)
            ' Any Decimal is accepted, including negative values and values with many decimal
            ' places. No rounding or range check is applied before the value is stored.
            _salesThisYearNAT = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Reading a property never touches _items, so getters can be called any number of times
    ''' without forcing Items to be rebuilt. Only the setters affect the cache.
    ''' </summary>
    Public Overridable Property SalesLastYearNAT() As Decimal
        Get
            Return _salesLastYearNAT
        End Get
        Set(ByVal value As Decimal)
            _salesLastYearNAT = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetThisYearNAT() As Decimal
        Get
            Return _budgetThisYearNAT
        End Get
        Set(ByVal value As Decimal)
            _budgetThisYearNAT = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Because the count is Decimal, a fractional value such as 12.5 is accepted and kept. Nothing
    ''' rounds it to a whole number of stores.
    ''' </summary>
    Public Overridable Property StoreCountNAT() As Decimal
        Get
            Return _storeCountNAT
        End Get
        Set(ByVal value As Decimal)
            _storeCountNAT = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesThisYearNSW() As Decimal
        Get
            Return _salesThisYearNSW
        End Get
        Set(ByVal value As Decimal)
            _salesThisYearNSW = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesLastYearNSW() As Decimal
        Get
            Return _salesLastYearNSW
        End Get
        Set(ByVal value As Decimal)
            _salesLastYearNSW = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetThisYearNSW() As Decimal
        Get
            Return _budgetThisYearNSW
        End Get
        Set(ByVal value As Decimal)
            _budgetThisYearNSW = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' A state's store count has no link to StoreCountNAT. Setting this property leaves the
    ''' national count as it was, so a caller that changes one must also update the other if the two
    ''' are meant to agree.
    ''' </summary>
    Public Overridable Property StoreCountNSW() As Decimal
        Get
            Return _storeCountNSW
        End Get
        Set(ByVal value As Decimal)
            _storeCountNSW = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesThisYearWA() As Decimal
        Get
            Return _salesThisYearWA
        End Get
        Set(ByVal value As Decimal)
            _salesThisYearWA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesLastYearWA() As Decimal
        Get
            Return _salesLastYearWA
        End Get
        Set(ByVal value As Decimal)
            _salesLastYearWA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetThisYearWA() As Decimal
        Get
            Return _budgetThisYearWA
        End Get
        Set(ByVal value As Decimal)
            _budgetThisYearWA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property StoreCountWA() As Decimal
        Get
            Return _storeCountWA
        End Get
        Set(ByVal value As Decimal)
            _storeCountWA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesThisYearNT() As Decimal
        Get
            Return _salesThisYearNT
        End Get
        Set(ByVal value As Decimal)
            _salesThisYearNT = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesLastYearNT() As Decimal
        Get
            Return _salesLastYearNT
        End Get
        Set(ByVal value As Decimal)
            _salesLastYearNT = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetThisYearNT() As Decimal
        Get
            Return _budgetThisYearNT
        End Get
        Set(ByVal value As Decimal)
            _budgetThisYearNT = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property StoreCountNT() As Decimal
        Get
            Return _storeCountNT
        End Get
        Set(ByVal value As Decimal)
            _storeCountNT = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesThisYearQLD() As Decimal
        Get
            Return _salesThisYearQLD
        End Get
        Set(ByVal value As Decimal)
            _salesThisYearQLD = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesLastYearQLD() As Decimal
        Get
            Return _salesLastYearQLD
        End Get
        Set(ByVal value As Decimal)
            _salesLastYearQLD = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetThisYearQLD() As Decimal
        Get
            Return _budgetThisYearQLD
        End Get
        Set(ByVal value As Decimal)
            _budgetThisYearQLD = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property StoreCountQLD() As Decimal
        Get
            Return _storeCountQLD
        End Get
        Set(ByVal value As Decimal)
            _storeCountQLD = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesThisYearSA() As Decimal
        Get
            Return _salesThisYearSA
        End Get
        Set(ByVal value As Decimal)
            _salesThisYearSA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesLastYearSA() As Decimal
        Get
            Return _salesLastYearSA
        End Get
        Set(ByVal value As Decimal)
            _salesLastYearSA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetThisYearSA() As Decimal
        Get
            Return _budgetThisYearSA
        End Get
        Set(ByVal value As Decimal)
            _budgetThisYearSA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property StoreCountSA() As Decimal
        Get
            Return _storeCountSA
        End Get
        Set(ByVal value As Decimal)
            _storeCountSA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesThisYearVIC() As Decimal
        Get
            Return _salesThisYearVIC
        End Get
        Set(ByVal value As Decimal)
            _salesThisYearVIC = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesLastYearVIC() As Decimal
        Get
            Return _salesLastYearVIC
        End Get
        Set(ByVal value As Decimal)
            _salesLastYearVIC = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetThisYearVIC() As Decimal
        Get
            Return _budgetThisYearVIC
        End Get
        Set(ByVal value As Decimal)
            _budgetThisYearVIC = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property StoreCountVIC() As Decimal
        Get
            Return _storeCountVIC
        End Get
        Set(ByVal value As Decimal)
            _storeCountVIC = value
            _items = Nothing
        End Set
    End Property

    'Like stores \/

    Public Overridable Property SalesThisYearLikeStoreNAT() As Decimal
        Get
            Return _salesThisYearLikeStoreNAT
        End Get
        Set(ByVal value As Decimal)
            _salesThisYearLikeStoreNAT = value
            ' A like-store setter clears the same _items cache as an all-store setter, because
            ' both sets of figures live in one dictionary.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesLastYearLikeStoreNAT() As Decimal
        Get
            Return _salesLastYearLikeStoreNAT
        End Get
        Set(ByVal value As Decimal)
            _salesLastYearLikeStoreNAT = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetThisYearLikeStoreNAT() As Decimal
        Get
            Return _budgetThisYearLikeStoreNAT
        End Get
        Set(ByVal value As Decimal)
            _budgetThisYearLikeStoreNAT = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property StoreCountLikeStoreNAT() As Decimal
        Get
            Return _storeCountLikeStoreNAT
        End Get
        Set(ByVal value As Decimal)
            _storeCountLikeStoreNAT = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Each like-store property reads and writes only its own field. Like-store and all-store
    ''' values for the same region are independent, so setting SalesThisYearLikeStoreNSW leaves
    ''' SalesThisYearNSW unchanged.
    ''' </summary>
    Public Overridable Property SalesThisYearLikeStoreNSW() As Decimal
        Get
            Return _salesThisYearLikeStoreNSW
        End Get
        Set(ByVal value As Decimal)
            _salesThisYearLikeStoreNSW = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesLastYearLikeStoreNSW() As Decimal
        Get
            Return _salesLastYearLikeStoreNSW
        End Get
        Set(ByVal value As Decimal)
            _salesLastYearLikeStoreNSW = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetThisYearLikeStoreNSW() As Decimal
        Get
            Return _budgetThisYearLikeStoreNSW
        End Get
        Set(ByVal value As Decimal)
            _budgetThisYearLikeStoreNSW = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property StoreCountLikeStoreNSW() As Decimal
        Get
            Return _storeCountLikeStoreNSW
        End Get
        Set(ByVal value As Decimal)
            _storeCountLikeStoreNSW = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesThisYearLikeStoreWA() As Decimal
        Get
            Return _salesThisYearLikeStoreWA
        End Get
        Set(ByVal value As Decimal)
            _salesThisYearLikeStoreWA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesLastYearLikeStoreWA() As Decimal
        Get
            Return _salesLastYearLikeStoreWA
        End Get
        Set(ByVal value As Decimal)
            _salesLastYearLikeStoreWA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetThisYearLikeStoreWA() As Decimal
        Get
            Return _budgetThisYearLikeStoreWA
        End Get
        Set(ByVal value As Decimal)
            _budgetThisYearLikeStoreWA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property StoreCountLikeStoreWA() As Decimal
        Get
            Return _storeCountLikeStoreWA
        End Get
        Set(ByVal value As Decimal)
            _storeCountLikeStoreWA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesThisYearLikeStoreNT() As Decimal
        Get
            Return _salesThisYearLikeStoreNT
        End Get
        Set(ByVal value As Decimal)
            _salesThisYearLikeStoreNT = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesLastYearLikeStoreNT() As Decimal
        Get
            Return _salesLastYearLikeStoreNT
        End Get
        Set(ByVal value As Decimal)
            _salesLastYearLikeStoreNT = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetThisYearLikeStoreNT() As Decimal
        Get
            Return _budgetThisYearLikeStoreNT
        End Get
        Set(ByVal value As Decimal)
            _budgetThisYearLikeStoreNT = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property StoreCountLikeStoreNT() As Decimal
        Get
            Return _storeCountLikeStoreNT
        End Get
        Set(ByVal value As Decimal)
            _storeCountLikeStoreNT = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesThisYearLikeStoreQLD() As Decimal
        Get
            Return _salesThisYearLikeStoreQLD
        End Get
        Set(ByVal value As Decimal)
            _salesThisYearLikeStoreQLD = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesLastYearLikeStoreQLD() As Decimal
        Get
            Return _salesLastYearLikeStoreQLD
        End Get
        Set(ByVal value As Decimal)
            _salesLastYearLikeStoreQLD = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetThisYearLikeStoreQLD() As Decimal
        Get
            Return _budgetThisYearLikeStoreQLD
        End Get
        Set(ByVal value As Decimal)
            _budgetThisYearLikeStoreQLD = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property StoreCountLikeStoreQLD() As Decimal
        Get
            Return _storeCountLikeStoreQLD
        End Get
        Set(ByVal value As Decimal)
            _storeCountLikeStoreQLD = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesThisYearLikeStoreSA() As Decimal
        Get
            Return _salesThisYearLikeStoreSA
        End Get
        Set(ByVal value As Decimal)
            _salesThisYearLikeStoreSA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesLastYearLikeStoreSA() As Decimal
        Get
            Return _salesLastYearLikeStoreSA
        End Get
        Set(ByVal value As Decimal)
            _salesLastYearLikeStoreSA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetThisYearLikeStoreSA() As Decimal
        Get
            Return _budgetThisYearLikeStoreSA
        End Get
        Set(ByVal value As Decimal)
            _budgetThisYearLikeStoreSA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property StoreCountLikeStoreSA() As Decimal
        Get
            Return _storeCountLikeStoreSA
        End Get
        Set(ByVal value As Decimal)
            _storeCountLikeStoreSA = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesThisYearLikeStoreVIC() As Decimal
        Get
            Return _salesThisYearLikeStoreVIC
        End Get
        Set(ByVal value As Decimal)
            _salesThisYearLikeStoreVIC = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesLastYearLikeStoreVIC() As Decimal
        Get
            Return _salesLastYearLikeStoreVIC
        End Get
        Set(ByVal value As Decimal)
            _salesLastYearLikeStoreVIC = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BudgetThisYearLikeStoreVIC() As Decimal
        Get
            Return _budgetThisYearLikeStoreVIC
        End Get
        Set(ByVal value As Decimal)
            _budgetThisYearLikeStoreVIC = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' This is the last property. Its setter clears _items like all the others, so a change through
    ''' any of the 58 properties is reflected on the next Items read.
    ''' </summary>
    Public Overridable Property StoreCountLikeStoreVIC() As Decimal
        Get
            Return _storeCountLikeStoreVIC
        End Get
        Set(ByVal value As Decimal)
            _storeCountLikeStoreVIC = value
            _items = Nothing
        End Set
    End Property

#Region "Constructors"

    ''' <summary>
    ''' Leaves StoreType as Nothing, SalesDay at the default Date value and every figure at
    ''' zero. Empty gives an object with an empty StoreType and DATETIME_NULL for SalesDay
    ''' instead.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Parameters follow one fixed order. The all-store figures come first for NAT, NSW, WA,
    ''' NT, QLD, SA and VIC, then the like-store figures in the same region order. Within each
    ''' region the order is sales this year, sales last year, budget this year, store count.
    ''' Every parameter after salesDay is Decimal, so the compiler cannot catch two values
    ''' passed in swapped positions. Named arguments make the mapping explicit at the call site.
    ''' </summary>
    Public Sub New(ByVal storeType As String, ByVal salesDay As Date, ByVal salesThisYearNAT As Decimal,
           ByVal salesLastYearNAT As Decimal, ByVal budgetThisYearNAT As Decimal,
           ByVal storeCountNAT As Decimal, ByVal salesThisYearNSW As Decimal,
           ByVal salesLastYearNSW As Decimal, ByVal budgetThisYearNSW As Decimal,
           ByVal storeCountNSW As Decimal, ByVal salesThisYearWA As Decimal,
           ByVal salesLastYearWA As Decimal, ByVal budgetThisYearWA As Decimal,
           ByVal storeCountWA As Decimal, ByVal salesThisYearNT As Decimal,
           ByVal salesLastYearNT As Decimal, ByVal budgetThisYearNT As Decimal,
           ByVal storeCountNT As Decimal, ByVal salesThisYearQLD As Decimal,
           ByVal salesLastYearQLD As Decimal, ByVal budgetThisYearQLD As Decimal,
           ByVal storeCountQLD As Decimal, ByVal salesThisYearSA As Decimal,
           ByVal salesLastYearSA As Decimal, ByVal budgetThisYearSA As Decimal,
           ByVal storeCountSA As Decimal, ByVal salesThisYearVIC As Decimal,
           ByVal salesLastYearVIC As Decimal, ByVal budgetThisYearVIC As Decimal,
           ByVal storeCountVIC As Decimal, ByVal salesThisYearLikeStoreNAT As Decimal,
           ByVal salesLastYearLikeStoreNAT As Decimal, ByVal budgetThisYearLikeStoreNAT As Decimal,
           ByVal storeCountLikeStoreNAT As Decimal, ByVal salesThisYearLikeStoreNSW As Decimal,
           ByVal salesLastYearLikeStoreNSW As Decimal, ByVal budgetThisYearLikeStoreNSW As Decimal,
           ByVal storeCountLikeStoreNSW As Decimal, ByVal salesThisYearLikeStoreWA As Decimal,
           ByVal salesLastYearLikeStoreWA As Decimal, ByVal budgetThisYearLikeStoreWA As Decimal,
           ByVal storeCountLikeStoreWA As Decimal, ByVal salesThisYearLikeStoreNT As Decimal,
           ByVal salesLastYearLikeStoreNT As Decimal, ByVal budgetThisYearLikeStoreNT As Decimal,
           ByVal storeCountLikeStoreNT As Decimal, ByVal salesThisYearLikeStoreQLD As Decimal,
           ByVal salesLastYearLikeStoreQLD As Decimal, ByVal budgetThisYearLikeStoreQLD As Decimal,
           ByVal storeCountLikeStoreQLD As Decimal, ByVal salesThisYearLikeStoreSA As Decimal,
           ByVal salesLastYearLikeStoreSA As Decimal, ByVal budgetThisYearLikeStoreSA As Decimal,
           ByVal storeCountLikeStoreSA As Decimal, ByVal salesThisYearLikeStoreVIC As Decimal,
           ByVal salesLastYearLikeStoreVIC As Decimal, ByVal budgetThisYearLikeStoreVIC As Decimal,
           ByVal storeCountLikeStoreVIC As Decimal)
        ' Fields are set directly, bypassing the Overridable setters. _items is always Nothing
        ' on a new object, so no cache reset is needed here.
        _storeType = storeType
        ' salesDay is stored as passed. Unlike the data constructors, this one does not replace a
        ' missing day with DATETIME_NULL, so a caller with no day must pass that value itself.
        _salesDay = salesDay
        ' Arguments map to fields strictly by position. The 3rd argument fills _salesThisYearNAT,
        ' the 6th fills _storeCountNAT and the 58th fills _storeCountLikeStoreVIC.
        _salesThisYearNAT = salesThisYearNAT
        _salesLastYearNAT = salesLastYearNAT
        _budgetThisYearNAT = budgetThisYearNAT
        _storeCountNAT = storeCountNAT
        ' NSW starts at the 7th argument. Each region takes four, so WA starts at the 11th, NT at
        ' the 15th, QLD at the 19th, SA at the 23rd and VIC at the 27th.
        _salesThisYearNSW = salesThisYearNSW
        _salesLastYearNSW = salesLastYearNSW
        _budgetThisYearNSW = budgetThisYearNSW
        _storeCountNSW = storeCountNSW
        _salesThisYearWA = salesThisYearWA
        _salesLastYearWA = salesLastYearWA
        _budgetThisYearWA = budgetThisYearWA
        _storeCountWA = storeCountWA
        _salesThisYearNT = salesThisYearNT
        _salesLastYearNT = salesLastYearNT
        _budgetThisYearNT = budgetThisYearNT
        _storeCountNT = storeCountNT
        _salesThisYearQLD = salesThisYearQLD
        _salesLastYearQLD = salesLastYearQLD
        _budgetThisYearQLD = budgetThisYearQLD
        _storeCountQLD = storeCountQLD
        _salesThisYearSA = salesThisYearSA
        _salesLastYearSA = salesLastYearSA
        _budgetThisYearSA = budgetThisYearSA
        _storeCountSA = storeCountSA
        _salesThisYearVIC = salesThisYearVIC
        _salesLastYearVIC = salesLastYearVIC
        _budgetThisYearVIC = budgetThisYearVIC
        _storeCountVIC = storeCountVIC
        ' The like-store assignments start at the 31st argument and follow the same region order.
        ' Like-store NSW therefore begins at the 35th argument and like-store VIC at the 55th.
        _salesThisYearLikeStoreNAT = salesThisYearLikeStoreNAT
        _salesLastYearLikeStoreNAT = salesLastYearLikeStoreNAT
        _budgetThisYearLikeStoreNAT = budgetThisYearLikeStoreNAT
        _storeCountLikeStoreNAT = storeCountLikeStoreNAT
        _salesThisYearLikeStoreNSW = salesThisYearLikeStoreNSW
        _salesLastYearLikeStoreNSW = salesLastYearLikeStoreNSW
        _budgetThisYearLikeStoreNSW = budgetThisYearLikeStoreNSW
        _storeCountLikeStoreNSW = storeCountLikeStoreNSW
        _salesThisYearLikeStoreWA = salesThisYearLikeStoreWA
        _salesLastYearLikeStoreWA = salesLastYearLikeStoreWA
        _budgetThisYearLikeStoreWA = budgetThisYearLikeStoreWA
        _storeCountLikeStoreWA = storeCountLikeStoreWA
        _salesThisYearLikeStoreNT = salesThisYearLikeStoreNT
        _salesLastYearLikeStoreNT = salesLastYearLikeStoreNT
        _budgetThisYearLikeStoreNT = budgetThisYearLikeStoreNT
        _storeCountLikeStoreNT = storeCountLikeStoreNT
        _salesThisYearLikeStoreQLD = salesThisYearLikeStoreQLD
        _salesLastYearLikeStoreQLD = salesLastYearLikeStoreQLD
        _budgetThisYearLikeStoreQLD = budgetThisYearLikeStoreQLD
        _storeCountLikeStoreQLD = storeCountLikeStoreQLD
        _salesThisYearLikeStoreSA = salesThisYearLikeStoreSA
        _salesLastYearLikeStoreSA = salesLastYearLikeStoreSA
        _budgetThisYearLikeStoreSA = budgetThisYearLikeStoreSA
        _storeCountLikeStoreSA = storeCountLikeStoreSA
        _salesThisYearLikeStoreVIC = salesThisYearLikeStoreVIC
        _salesLastYearLikeStoreVIC = salesLastYearLikeStoreVIC
        _budgetThisYearLikeStoreVIC = budgetThisYearLikeStoreVIC
        ' No value is checked or converted here, so negative figures and fractional counts pass
        ' straight into the fields.
        _storeCountLikeStoreVIC = storeCountLikeStoreVIC
    End Sub

    ''' <summary>
    ''' Columns are found by the names passed as strings, which are the property names. Before this
    ''' body runs, MxBusinessObject's parameterless constructor is called implicitly and the field
    ''' initializers run, as with every constructor here that has no explicit MyBase.New.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        ' CType(Nothing, String) is a Nothing typed as String, and CDec(0) is a Decimal where
        ' a bare 0 would be an Integer. Each last argument therefore has the same type as the
        ' field it fills.
        _storeType = MxDataUtility.TryGetValueFromRow(row, "StoreType", CType(Nothing, String))
        ' SalesDay uses MxConstants.DATETIME_NULL as its fallback, the same value Empty
        ' assigns. This differs from the default Date value that the parameterless constructor
        ' leaves in place.
        _salesDay = MxDataUtility.TryGetValueFromRow(row, "SalesDay", MxConstants.DATETIME_NULL)
        ' Every figure falls back to zero. Once the object is built, a zero taken from the row
        ' cannot be told apart from the fallback.
        _salesThisYearNAT = MxDataUtility.TryGetValueFromRow(row, "SalesThisYearNAT", CDec(0))
        ' The column names are string literals, so renaming a property does not rename them. After
        ' such a rename, the row would need to keep supplying the old column name for this lookup
        ' to find its value.
        _salesLastYearNAT = MxDataUtility.TryGetValueFromRow(row, "SalesLastYearNAT", CDec(0))
        _budgetThisYearNAT = MxDataUtility.TryGetValueFromRow(row, "BudgetThisYearNAT", CDec(0))
        _storeCountNAT = MxDataUtility.TryGetValueFromRow(row, "StoreCountNAT", CDec(0))
        ' The NSW to VIC lookups follow the NAT pattern with the region suffix changed. A column
        ' with a mistyped suffix is simply a different name and does not match.
        _salesThisYearNSW = MxDataUtility.TryGetValueFromRow(row, "SalesThisYearNSW", CDec(0))
        _salesLastYearNSW = MxDataUtility.TryGetValueFromRow(row, "SalesLastYearNSW", CDec(0))
        _budgetThisYearNSW = MxDataUtility.TryGetValueFromRow(row, "BudgetThisYearNSW", CDec(0))
        _storeCountNSW = MxDataUtility.TryGetValueFromRow(row, "StoreCountNSW", CDec(0))
        _salesThisYearWA = MxDataUtility.TryGetValueFromRow(row, "SalesThisYearWA", CDec(0))
        _salesLastYearWA = MxDataUtility.TryGetValueFromRow(row, "SalesLastYearWA", CDec(0))
        _budgetThisYearWA = MxDataUtility.TryGetValueFromRow(row, "BudgetThisYearWA", CDec(0))
        _storeCountWA = MxDataUtility.TryGetValueFromRow(row, "StoreCountWA", CDec(0))
        _salesThisYearNT = MxDataUtility.TryGetValueFromRow(row, "SalesThisYearNT", CDec(0))
        _salesLastYearNT = MxDataUtility.TryGetValueFromRow(row, "SalesLastYearNT", CDec(0))
        _budgetThisYearNT = MxDataUtility.TryGetValueFromRow(row, "BudgetThisYearNT", CDec(0))
        _storeCountNT = MxDataUtility.TryGetValueFromRow(row, "StoreCountNT", CDec(0))
        _salesThisYearQLD = MxDataUtility.TryGetValueFromRow(row, "SalesThisYearQLD", CDec(0))
        _salesLastYearQLD = MxDataUtility.TryGetValueFromRow(row, "SalesLastYearQLD", CDec(0))
        _budgetThisYearQLD = MxDataUtility.TryGetValueFromRow(row, "BudgetThisYearQLD", CDec(0))
        _storeCountQLD = MxDataUtility.TryGetValueFromRow(row, "StoreCountQLD", CDec(0))
        _salesThisYearSA = MxDataUtility.TryGetValueFromRow(row, "SalesThisYearSA", CDec(0))
        _salesLastYearSA = MxDataUtility.TryGetValueFromRow(row, "SalesLastYearSA", CDec(0))
        _budgetThisYearSA = MxDataUtility.TryGetValueFromRow(row, "BudgetThisYearSA", CDec(0))
        _storeCountSA = MxDataUtility.TryGetValueFromRow(row, "StoreCountSA", CDec(0))
        _salesThisYearVIC = MxDataUtility.TryGetValueFromRow(row, "SalesThisYearVIC", CDec(0))
        _salesLastYearVIC = MxDataUtility.TryGetValueFromRow(row, "SalesLastYearVIC", CDec(0))
        _budgetThisYearVIC = MxDataUtility.TryGetValueFromRow(row, "BudgetThisYearVIC", CDec(0))
        _storeCountVIC = MxDataUtility.TryGetValueFromRow(row, "StoreCountVIC", CDec(0))
        ' Like-store columns carry LikeStore between the measure and the region, for example
        ' SalesThisYearLikeStoreNAT, matching the property names exactly.
        _salesThisYearLikeStoreNAT = MxDataUtility.TryGetValueFromRow(row, "SalesThisYearLikeStoreNAT", CDec(0))
        _salesLastYearLikeStoreNAT = MxDataUtility.TryGetValueFromRow(row, "SalesLastYearLikeStoreNAT", CDec(0))
        _budgetThisYearLikeStoreNAT = MxDataUtility.TryGetValueFromRow(row, "BudgetThisYearLikeStoreNAT", CDec(0))
        _storeCountLikeStoreNAT = MxDataUtility.TryGetValueFromRow(row, "StoreCountLikeStoreNAT", CDec(0))
        _salesThisYearLikeStoreNSW = MxDataUtility.TryGetValueFromRow(row, "SalesThisYearLikeStoreNSW", CDec(0))
        _salesLastYearLikeStoreNSW = MxDataUtility.TryGetValueFromRow(row, "SalesLastYearLikeStoreNSW", CDec(0))
        _budgetThisYearLikeStoreNSW = MxDataUtility.TryGetValueFromRow(row, "BudgetThisYearLikeStoreNSW", CDec(0))
        _storeCountLikeStoreNSW = MxDataUtility.TryGetValueFromRow(row, "StoreCountLikeStoreNSW", CDec(0))
        _salesThisYearLikeStoreWA = MxDataUtility.TryGetValueFromRow(row, "SalesThisYearLikeStoreWA", CDec(0))
        _salesLastYearLikeStoreWA = MxDataUtility.TryGetValueFromRow(row, "SalesLastYearLikeStoreWA", CDec(0))
        _budgetThisYearLikeStoreWA = MxDataUtility.TryGetValueFromRow(row, "BudgetThisYearLikeStoreWA", CDec(0))
        _storeCountLikeStoreWA = MxDataUtility.TryGetValueFromRow(row, "StoreCountLikeStoreWA", CDec(0))
        _salesThisYearLikeStoreNT = MxDataUtility.TryGetValueFromRow(row, "SalesThisYearLikeStoreNT", CDec(0))
        _salesLastYearLikeStoreNT = MxDataUtility.TryGetValueFromRow(row, "SalesLastYearLikeStoreNT", CDec(0))
        _budgetThisYearLikeStoreNT = MxDataUtility.TryGetValueFromRow(row, "BudgetThisYearLikeStoreNT", CDec(0))
        _storeCountLikeStoreNT = MxDataUtility.TryGetValueFromRow(row, "StoreCountLikeStoreNT", CDec(0))
        _salesThisYearLikeStoreQLD = MxDataUtility.TryGetValueFromRow(row, "SalesThisYearLikeStoreQLD", CDec(0))
        _salesLastYearLikeStoreQLD = MxDataUtility.TryGetValueFromRow(row, "SalesLastYearLikeStoreQLD", CDec(0))
        _budgetThisYearLikeStoreQLD = MxDataUtility.TryGetValueFromRow(row, "BudgetThisYearLikeStoreQLD", CDec(0))
        _storeCountLikeStoreQLD = MxDataUtility.TryGetValueFromRow(row, "StoreCountLikeStoreQLD", CDec(0))
        _salesThisYearLikeStoreSA = MxDataUtility.TryGetValueFromRow(row, "SalesThisYearLikeStoreSA", CDec(0))
        _salesLastYearLikeStoreSA = MxDataUtility.TryGetValueFromRow(row, "SalesLastYearLikeStoreSA", CDec(0))
        _budgetThisYearLikeStoreSA = MxDataUtility.TryGetValueFromRow(row, "BudgetThisYearLikeStoreSA", CDec(0))
        _storeCountLikeStoreSA = MxDataUtility.TryGetValueFromRow(row, "StoreCountLikeStoreSA", CDec(0))
        _salesThisYearLikeStoreVIC = MxDataUtility.TryGetValueFromRow(row, "SalesThisYearLikeStoreVIC", CDec(0))
        _salesLastYearLikeStoreVIC = MxDataUtility.TryGetValueFromRow(row, "SalesLastYearLikeStoreVIC", CDec(0))
        _budgetThisYearLikeStoreVIC = MxDataUtility.TryGetValueFromRow(row, "BudgetThisYearLikeStoreVIC", CDec(0))
        ' The row is only read. This constructor keeps no reference to it, so the object does not
        ' depend on the row or its table after construction.
        _storeCountLikeStoreVIC = MxDataUtility.TryGetValueFromRow(row, "StoreCountLikeStoreVIC", CDec(0))
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is currently on. Read is not called here, so the caller
    ''' must position the reader on a row first. With the default closeAfterRead of True, the
    ''' reader is closed after this single row. Code that builds one object per row in a loop
    ''' must pass False and close the reader itself.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Every lookup reads the reader's current record by column name. The reader is not
        ' advanced between calls, so all 58 values come from the same record.
        _storeType = MxDataUtility.TryGetValueFromReader(reader, "StoreType", CType(Nothing, String))
        ' Same fallbacks as the DataRow constructor: a Nothing String for StoreType,
        ' DATETIME_NULL for SalesDay and zero for every figure.
        _salesDay = MxDataUtility.TryGetValueFromReader(reader, "SalesDay", MxConstants.DATETIME_NULL)
        ' The figure lookups use the same 56 names as the DataRow constructor, so a result set
        ' shaped for one constructor also fits the other.
        _salesThisYearNAT = MxDataUtility.TryGetValueFromReader(reader, "SalesThisYearNAT", CDec(0))
        _salesLastYearNAT = MxDataUtility.TryGetValueFromReader(reader, "SalesLastYearNAT", CDec(0))
        _budgetThisYearNAT = MxDataUtility.TryGetValueFromReader(reader, "BudgetThisYearNAT", CDec(0))
        _storeCountNAT = MxDataUtility.TryGetValueFromReader(reader, "StoreCountNAT", CDec(0))
        _salesThisYearNSW = MxDataUtility.TryGetValueFromReader(reader, "SalesThisYearNSW", CDec(0))
        _salesLastYearNSW = MxDataUtility.TryGetValueFromReader(reader, "SalesLastYearNSW", CDec(0))
        _budgetThisYearNSW = MxDataUtility.TryGetValueFromReader(reader, "BudgetThisYearNSW", CDec(0))
        _storeCountNSW = MxDataUtility.TryGetValueFromReader(reader, "StoreCountNSW", CDec(0))
        _salesThisYearWA = MxDataUtility.TryGetValueFromReader(reader, "SalesThisYearWA", CDec(0))
        _salesLastYearWA = MxDataUtility.TryGetValueFromReader(reader, "SalesLastYearWA", CDec(0))
        _budgetThisYearWA = MxDataUtility.TryGetValueFromReader(reader, "BudgetThisYearWA", CDec(0))
        _storeCountWA = MxDataUtility.TryGetValueFromReader(reader, "StoreCountWA", CDec(0))
        _salesThisYearNT = MxDataUtility.TryGetValueFromReader(reader, "SalesThisYearNT", CDec(0))
        _salesLastYearNT = MxDataUtility.TryGetValueFromReader(reader, "SalesLastYearNT", CDec(0))
        _budgetThisYearNT = MxDataUtility.TryGetValueFromReader(reader, "BudgetThisYearNT", CDec(0))
        _storeCountNT = MxDataUtility.TryGetValueFromReader(reader, "StoreCountNT", CDec(0))
        _salesThisYearQLD = MxDataUtility.TryGetValueFromReader(reader, "SalesThisYearQLD", CDec(0))
        _salesLastYearQLD = MxDataUtility.TryGetValueFromReader(reader, "SalesLastYearQLD", CDec(0))
        _budgetThisYearQLD = MxDataUtility.TryGetValueFromReader(reader, "BudgetThisYearQLD", CDec(0))
        _storeCountQLD = MxDataUtility.TryGetValueFromReader(reader, "StoreCountQLD", CDec(0))
        _salesThisYearSA = MxDataUtility.TryGetValueFromReader(reader, "SalesThisYearSA", CDec(0))
        _salesLastYearSA = MxDataUtility.TryGetValueFromReader(reader, "SalesLastYearSA", CDec(0))
        _budgetThisYearSA = MxDataUtility.TryGetValueFromReader(reader, "BudgetThisYearSA", CDec(0))
        _storeCountSA = MxDataUtility.TryGetValueFromReader(reader, "StoreCountSA", CDec(0))
        _salesThisYearVIC = MxDataUtility.TryGetValueFromReader(reader, "SalesThisYearVIC", CDec(0))
        _salesLastYearVIC = MxDataUtility.TryGetValueFromReader(reader, "SalesLastYearVIC", CDec(0))
        _budgetThisYearVIC = MxDataUtility.TryGetValueFromReader(reader, "BudgetThisYearVIC", CDec(0))
        _storeCountVIC = MxDataUtility.TryGetValueFromReader(reader, "StoreCountVIC", CDec(0))
        ' The like-store lookups start here, after the 28 all-store figures, in the same region
        ' order as the fields.
        _salesThisYearLikeStoreNAT = MxDataUtility.TryGetValueFromReader(reader, "SalesThisYearLikeStoreNAT", CDec(0))
        _salesLastYearLikeStoreNAT = MxDataUtility.TryGetValueFromReader(reader, "SalesLastYearLikeStoreNAT", CDec(0))
        _budgetThisYearLikeStoreNAT = MxDataUtility.TryGetValueFromReader(reader, "BudgetThisYearLikeStoreNAT", CDec(0))
        _storeCountLikeStoreNAT = MxDataUtility.TryGetValueFromReader(reader, "StoreCountLikeStoreNAT", CDec(0))
        _salesThisYearLikeStoreNSW = MxDataUtility.TryGetValueFromReader(reader, "SalesThisYearLikeStoreNSW", CDec(0))
        _salesLastYearLikeStoreNSW = MxDataUtility.TryGetValueFromReader(reader, "SalesLastYearLikeStoreNSW", CDec(0))
        _budgetThisYearLikeStoreNSW = MxDataUtility.TryGetValueFromReader(reader, "BudgetThisYearLikeStoreNSW", CDec(0))
        _storeCountLikeStoreNSW = MxDataUtility.TryGetValueFromReader(reader, "StoreCountLikeStoreNSW", CDec(0))
        _salesThisYearLikeStoreWA = MxDataUtility.TryGetValueFromReader(reader, "SalesThisYearLikeStoreWA", CDec(0))
        _salesLastYearLikeStoreWA = MxDataUtility.TryGetValueFromReader(reader, "SalesLastYearLikeStoreWA", CDec(0))
        _budgetThisYearLikeStoreWA = MxDataUtility.TryGetValueFromReader(reader, "BudgetThisYearLikeStoreWA", CDec(0))
        _storeCountLikeStoreWA = MxDataUtility.TryGetValueFromReader(reader, "StoreCountLikeStoreWA", CDec(0))
        _salesThisYearLikeStoreNT = MxDataUtility.TryGetValueFromReader(reader, "SalesThisYearLikeStoreNT", CDec(0))
        _salesLastYearLikeStoreNT = MxDataUtility.TryGetValueFromReader(reader, "SalesLastYearLikeStoreNT", CDec(0))
        _budgetThisYearLikeStoreNT = MxDataUtility.TryGetValueFromReader(reader, "BudgetThisYearLikeStoreNT", CDec(0))
        _storeCountLikeStoreNT = MxDataUtility.TryGetValueFromReader(reader, "StoreCountLikeStoreNT", CDec(0))
        _salesThisYearLikeStoreQLD = MxDataUtility.TryGetValueFromReader(reader, "SalesThisYearLikeStoreQLD", CDec(0))
        _salesLastYearLikeStoreQLD = MxDataUtility.TryGetValueFromReader(reader, "SalesLastYearLikeStoreQLD", CDec(0))
        _budgetThisYearLikeStoreQLD = MxDataUtility.TryGetValueFromReader(reader, "BudgetThisYearLikeStoreQLD", CDec(0))
        _storeCountLikeStoreQLD = MxDataUtility.TryGetValueFromReader(reader, "StoreCountLikeStoreQLD", CDec(0))
        _salesThisYearLikeStoreSA = MxDataUtility.TryGetValueFromReader(reader, "SalesThisYearLikeStoreSA", CDec(0))
        _salesLastYearLikeStoreSA = MxDataUtility.TryGetValueFromReader(reader, "SalesLastYearLikeStoreSA", CDec(0))
        _budgetThisYearLikeStoreSA = MxDataUtility.TryGetValueFromReader(reader, "BudgetThisYearLikeStoreSA", CDec(0))
        _storeCountLikeStoreSA = MxDataUtility.TryGetValueFromReader(reader, "StoreCountLikeStoreSA", CDec(0))
        _salesThisYearLikeStoreVIC = MxDataUtility.TryGetValueFromReader(reader, "SalesThisYearLikeStoreVIC", CDec(0))
        _salesLastYearLikeStoreVIC = MxDataUtility.TryGetValueFromReader(reader, "SalesLastYearLikeStoreVIC", CDec(0))
        _budgetThisYearLikeStoreVIC = MxDataUtility.TryGetValueFromReader(reader, "BudgetThisYearLikeStoreVIC", CDec(0))
        _storeCountLikeStoreVIC = MxDataUtility.TryGetValueFromReader(reader, "StoreCountLikeStoreVIC", CDec(0))
        ' Close runs only after every field has been read, because a closed reader can no
        ' longer return values. When closeAfterRead is False, closing the reader stays with
        ' the caller.
        If closeAfterRead Then
            ' If any lookup above throws, this line is not reached and the reader is left open
            ' even when closeAfterRead is True, because the reads are not wrapped in Try and
            ' Finally.
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Keys are the same names as the columns used by the row and reader constructors.
    ''' StoreType falls back to String.Empty here, while the row and reader constructors pass a
    ''' Nothing String. A store type that is not supplied can therefore come out as Nothing or
    ''' as an empty string, depending on which constructor built the object.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Items of another SummaryDailySales is a Dictionary(Of String, Object) whose keys are
        ' exactly the 58 names looked up here. Passing it in therefore supplies every key this
        ' constructor asks for.
        _storeType = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreType", String.Empty)
        ' SalesDay falls back to DATETIME_NULL here, as in the row and reader constructors. Among
        ' the three data constructors, only StoreType's fallback differs.
        _salesDay = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesDay", MxConstants.DATETIME_NULL)
        ' The dictionary is only read. This constructor keeps no reference to it, so later changes
        ' to the dictionary do not reach the object.
        _salesThisYearNAT = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesThisYearNAT", CDec(0))
        _salesLastYearNAT = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesLastYearNAT", CDec(0))
        _budgetThisYearNAT = MxDataUtility.TryGetValueFromDictionary(dictionary, "BudgetThisYearNAT", CDec(0))
        _storeCountNAT = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreCountNAT", CDec(0))
        _salesThisYearNSW = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesThisYearNSW", CDec(0))
        _salesLastYearNSW = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesLastYearNSW", CDec(0))
        _budgetThisYearNSW = MxDataUtility.TryGetValueFromDictionary(dictionary, "BudgetThisYearNSW", CDec(0))
        _storeCountNSW = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreCountNSW", CDec(0))
        _salesThisYearWA = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesThisYearWA", CDec(0))
        _salesLastYearWA = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesLastYearWA", CDec(0))
        _budgetThisYearWA = MxDataUtility.TryGetValueFromDictionary(dictionary, "BudgetThisYearWA", CDec(0))
        _storeCountWA = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreCountWA", CDec(0))
        _salesThisYearNT = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesThisYearNT", CDec(0))
        _salesLastYearNT = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesLastYearNT", CDec(0))
        _budgetThisYearNT = MxDataUtility.TryGetValueFromDictionary(dictionary, "BudgetThisYearNT", CDec(0))
        _storeCountNT = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreCountNT", CDec(0))
        _salesThisYearQLD = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesThisYearQLD", CDec(0))
        _salesLastYearQLD = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesLastYearQLD", CDec(0))
        _budgetThisYearQLD = MxDataUtility.TryGetValueFromDictionary(dictionary, "BudgetThisYearQLD", CDec(0))
        _storeCountQLD = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreCountQLD", CDec(0))
        _salesThisYearSA = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesThisYearSA", CDec(0))
        _salesLastYearSA = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesLastYearSA", CDec(0))
        _budgetThisYearSA = MxDataUtility.TryGetValueFromDictionary(dictionary, "BudgetThisYearSA", CDec(0))
        _storeCountSA = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreCountSA", CDec(0))
        _salesThisYearVIC = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesThisYearVIC", CDec(0))
        _salesLastYearVIC = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesLastYearVIC", CDec(0))
        _budgetThisYearVIC = MxDataUtility.TryGetValueFromDictionary(dictionary, "BudgetThisYearVIC", CDec(0))
        _storeCountVIC = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreCountVIC", CDec(0))
        ' The like-store keys follow the all-store keys in the same region order, matching the
        ' order in which Items adds them.
        _salesThisYearLikeStoreNAT = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesThisYearLikeStoreNAT", CDec(0))
        _salesLastYearLikeStoreNAT = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesLastYearLikeStoreNAT", CDec(0))
        _budgetThisYearLikeStoreNAT = MxDataUtility.TryGetValueFromDictionary(dictionary, "BudgetThisYearLikeStoreNAT", CDec(0))
        _storeCountLikeStoreNAT = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreCountLikeStoreNAT", CDec(0))
        _salesThisYearLikeStoreNSW = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesThisYearLikeStoreNSW", CDec(0))
        _salesLastYearLikeStoreNSW = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesLastYearLikeStoreNSW", CDec(0))
        _budgetThisYearLikeStoreNSW = MxDataUtility.TryGetValueFromDictionary(dictionary, "BudgetThisYearLikeStoreNSW", CDec(0))
        _storeCountLikeStoreNSW = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreCountLikeStoreNSW", CDec(0))
        _salesThisYearLikeStoreWA = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesThisYearLikeStoreWA", CDec(0))
        _salesLastYearLikeStoreWA = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesLastYearLikeStoreWA", CDec(0))
        _budgetThisYearLikeStoreWA = MxDataUtility.TryGetValueFromDictionary(dictionary, "BudgetThisYearLikeStoreWA", CDec(0))
        _storeCountLikeStoreWA = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreCountLikeStoreWA", CDec(0))
        _salesThisYearLikeStoreNT = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesThisYearLikeStoreNT", CDec(0))
        _salesLastYearLikeStoreNT = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesLastYearLikeStoreNT", CDec(0))
        _budgetThisYearLikeStoreNT = MxDataUtility.TryGetValueFromDictionary(dictionary, "BudgetThisYearLikeStoreNT", CDec(0))
        _storeCountLikeStoreNT = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreCountLikeStoreNT", CDec(0))
        _salesThisYearLikeStoreQLD = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesThisYearLikeStoreQLD", CDec(0))
        _salesLastYearLikeStoreQLD = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesLastYearLikeStoreQLD", CDec(0))
        _budgetThisYearLikeStoreQLD = MxDataUtility.TryGetValueFromDictionary(dictionary, "BudgetThisYearLikeStoreQLD", CDec(0))
        _storeCountLikeStoreQLD = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreCountLikeStoreQLD", CDec(0))
        _salesThisYearLikeStoreSA = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesThisYearLikeStoreSA", CDec(0))
        _salesLastYearLikeStoreSA = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesLastYearLikeStoreSA", CDec(0))
        _budgetThisYearLikeStoreSA = MxDataUtility.TryGetValueFromDictionary(dictionary, "BudgetThisYearLikeStoreSA", CDec(0))
        _storeCountLikeStoreSA = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreCountLikeStoreSA", CDec(0))
        _salesThisYearLikeStoreVIC = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesThisYearLikeStoreVIC", CDec(0))
        _salesLastYearLikeStoreVIC = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesLastYearLikeStoreVIC", CDec(0))
        _budgetThisYearLikeStoreVIC = MxDataUtility.TryGetValueFromDictionary(dictionary, "BudgetThisYearLikeStoreVIC", CDec(0))
        ' This is the 58th and last lookup. After it, every field has been assigned either from
        ' the dictionary or from its fallback.
        _storeCountLikeStoreVIC = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreCountLikeStoreVIC", CDec(0))
    End Sub

    ''' <summary>
    ''' Copies every value from source. All fields are Decimal, Date or String, none of which
    ''' can be changed in place, so the new object shares no mutable state with source. A
    ''' Nothing source throws NullReferenceException on the first member access inside the With
    ''' block. Unlike the other constructors, this one assigns through the Overridable
    ''' properties. An override in a derived class therefore runs here, before the derived
    ''' constructor body has run. Each assignment also clears _items, which is still Nothing at
    ''' this point, so no cached dictionary is lost.
    ''' </summary>
    Public Sub New(ByVal source As SummaryDailySales)
        ' With evaluates source once and uses that reference for every member access in the block.
        With source
            Me.StoreType = .StoreType
            ' Assignments run in declaration order. An override of a setter here that reads
            ' another property therefore sees the earlier properties already copied and the later
            ' ones still at their initial values.
            Me.SalesDay = .SalesDay
            ' .SalesThisYearNAT calls source's getter. If source is a derived type with an
            ' overridden getter, the copy takes what that getter returns rather than source's
            ' field.
            Me.SalesThisYearNAT = .SalesThisYearNAT
            Me.SalesLastYearNAT = .SalesLastYearNAT
            Me.BudgetThisYearNAT = .BudgetThisYearNAT
            Me.StoreCountNAT = .StoreCountNAT
            Me.SalesThisYearNSW = .SalesThisYearNSW
            Me.SalesLastYearNSW = .SalesLastYearNSW
            Me.BudgetThisYearNSW = .BudgetThisYearNSW
            Me.StoreCountNSW = .StoreCountNSW
            Me.SalesThisYearWA = .SalesThisYearWA
            Me.SalesLastYearWA = .SalesLastYearWA
            Me.BudgetThisYearWA = .BudgetThisYearWA
            Me.StoreCountWA = .StoreCountWA
            Me.SalesThisYearNT = .SalesThisYearNT
            Me.SalesLastYearNT = .SalesLastYearNT
            Me.BudgetThisYearNT = .BudgetThisYearNT
            Me.StoreCountNT = .StoreCountNT
            Me.SalesThisYearQLD = .SalesThisYearQLD
            Me.SalesLastYearQLD = .SalesLastYearQLD
            Me.BudgetThisYearQLD = .BudgetThisYearQLD
            Me.StoreCountQLD = .StoreCountQLD
            Me.SalesThisYearSA = .SalesThisYearSA
            Me.SalesLastYearSA = .SalesLastYearSA
            Me.BudgetThisYearSA = .BudgetThisYearSA
            Me.StoreCountSA = .StoreCountSA
            Me.SalesThisYearVIC = .SalesThisYearVIC
            Me.SalesLastYearVIC = .SalesLastYearVIC
            Me.BudgetThisYearVIC = .BudgetThisYearVIC
            Me.StoreCountVIC = .StoreCountVIC
            ' The like-store values are copied after all 28 all-store values, in the same order as
            ' the fields.
            Me.SalesThisYearLikeStoreNAT = .SalesThisYearLikeStoreNAT
            Me.SalesLastYearLikeStoreNAT = .SalesLastYearLikeStoreNAT
            Me.BudgetThisYearLikeStoreNAT = .BudgetThisYearLikeStoreNAT
            Me.StoreCountLikeStoreNAT = .StoreCountLikeStoreNAT
            Me.SalesThisYearLikeStoreNSW = .SalesThisYearLikeStoreNSW
            Me.SalesLastYearLikeStoreNSW = .SalesLastYearLikeStoreNSW
            Me.BudgetThisYearLikeStoreNSW = .BudgetThisYearLikeStoreNSW
            Me.StoreCountLikeStoreNSW = .StoreCountLikeStoreNSW
            Me.SalesThisYearLikeStoreWA = .SalesThisYearLikeStoreWA
            Me.SalesLastYearLikeStoreWA = .SalesLastYearLikeStoreWA
            Me.BudgetThisYearLikeStoreWA = .BudgetThisYearLikeStoreWA
            Me.StoreCountLikeStoreWA = .StoreCountLikeStoreWA
            Me.SalesThisYearLikeStoreNT = .SalesThisYearLikeStoreNT
            Me.SalesLastYearLikeStoreNT = .SalesLastYearLikeStoreNT
            Me.BudgetThisYearLikeStoreNT = .BudgetThisYearLikeStoreNT
            Me.StoreCountLikeStoreNT = .StoreCountLikeStoreNT
            Me.SalesThisYearLikeStoreQLD = .SalesThisYearLikeStoreQLD
            Me.SalesLastYearLikeStoreQLD = .SalesLastYearLikeStoreQLD
            Me.BudgetThisYearLikeStoreQLD = .BudgetThisYearLikeStoreQLD
            Me.StoreCountLikeStoreQLD = .StoreCountLikeStoreQLD
            Me.SalesThisYearLikeStoreSA = .SalesThisYearLikeStoreSA
            Me.SalesLastYearLikeStoreSA = .SalesLastYearLikeStoreSA
            Me.BudgetThisYearLikeStoreSA = .BudgetThisYearLikeStoreSA
            Me.StoreCountLikeStoreSA = .StoreCountLikeStoreSA
            Me.SalesThisYearLikeStoreVIC = .SalesThisYearLikeStoreVIC
            Me.SalesLastYearLikeStoreVIC = .SalesLastYearLikeStoreVIC
            Me.BudgetThisYearLikeStoreVIC = .BudgetThisYearLikeStoreVIC
            ' After this line the new object holds all 58 values. Its _items is still Nothing, so
            ' its first Items read builds a fresh dictionary instead of sharing source's.
            Me.StoreCountLikeStoreVIC = .StoreCountLikeStoreVIC
        End With
    End Sub

#End Region

    ''' <summary>
    ''' _items is Private, so a derived class cannot clear it. An override of any setter in this
    ''' class must call the base setter, or Items keeps returning the values from before the
    ''' change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Items reads the private fields directly, not the Overridable properties, so an
    ''' overridden getter in a derived class does not change what Items reports. The caller gets
    ''' the cached instance itself. Edits a caller makes to it are not written back to the
    ''' fields, and they are lost the next time a setter clears the cache. XmlIgnore keeps this
    ''' derived view out of XML serialization, because the individual properties already carry
    ''' the same data.
    ''' </summary>
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Items is built lazily and cached in _items. Every property setter sets _items
            ' back to Nothing, and the next read rebuilds the dictionary from the current
            ' field values. The values in it are boxed copies of Decimal and Date fields. A
            ' cached dictionary would not follow later field changes on its own, so the reset
            ' in the setters is what keeps it current.
            If _items Is Nothing Then
                ' A Dictionary(Of String, Object) built without a comparer compares keys
                ' case-sensitively, so lookups must use the exact casing added below.
                _items = New Dictionary(Of String, Object)
                ' Keys must be unique, since Dictionary.Add throws ArgumentException on a
                ' duplicate key when the cache is rebuilt. Each key matches the property name
                ' and the column name used by the row, reader and dictionary constructors. A
                ' new field therefore needs the same name in all of those places and in
                ' PropertyInformation.
                _items.Add("StoreType", _storeType)
                ' SalesDay is boxed as a Date, so an unknown day appears in the dictionary as
                ' DATETIME_NULL or the default Date value, never as Nothing.
                _items.Add("SalesDay", _salesDay)
                ' Figures are boxed as Decimal. A consumer that uses DirectCast to any type other
                ' than Decimal gets InvalidCastException, while CType converts the value.
                _items.Add("SalesThisYearNAT", _salesThisYearNAT)
                _items.Add("SalesLastYearNAT", _salesLastYearNAT)
                _items.Add("BudgetThisYearNAT", _budgetThisYearNAT)
                ' Store counts are boxed as Decimal too, not as Integer, so a consumer expecting a
                ' whole-number type must convert them.
                _items.Add("StoreCountNAT", _storeCountNAT)
                _items.Add("SalesThisYearNSW", _salesThisYearNSW)
                _items.Add("SalesLastYearNSW", _salesLastYearNSW)
                _items.Add("BudgetThisYearNSW", _budgetThisYearNSW)
                _items.Add("StoreCountNSW", _storeCountNSW)
                _items.Add("SalesThisYearWA", _salesThisYearWA)
                _items.Add("SalesLastYearWA", _salesLastYearWA)
                _items.Add("BudgetThisYearWA", _budgetThisYearWA)
                _items.Add("StoreCountWA", _storeCountWA)
                _items.Add("SalesThisYearNT", _salesThisYearNT)
                _items.Add("SalesLastYearNT", _salesLastYearNT)
                _items.Add("BudgetThisYearNT", _budgetThisYearNT)
                _items.Add("StoreCountNT", _storeCountNT)
                _items.Add("SalesThisYearQLD", _salesThisYearQLD)
                _items.Add("SalesLastYearQLD", _salesLastYearQLD)
                _items.Add("BudgetThisYearQLD", _budgetThisYearQLD)
                _items.Add("StoreCountQLD", _storeCountQLD)
                _items.Add("SalesThisYearSA", _salesThisYearSA)
                _items.Add("SalesLastYearSA", _salesLastYearSA)
                _items.Add("BudgetThisYearSA", _budgetThisYearSA)
                _items.Add("StoreCountSA", _storeCountSA)
                _items.Add("SalesThisYearVIC", _salesThisYearVIC)
                _items.Add("SalesLastYearVIC", _salesLastYearVIC)
                _items.Add("BudgetThisYearVIC", _budgetThisYearVIC)
                _items.Add("StoreCountVIC", _storeCountVIC)
                ' The 28 like-store entries follow the 30 entries added so far, in the same region
                ' order.
                _items.Add("SalesThisYearLikeStoreNAT", _salesThisYearLikeStoreNAT)
                _items.Add("SalesLastYearLikeStoreNAT", _salesLastYearLikeStoreNAT)
                _items.Add("BudgetThisYearLikeStoreNAT", _budgetThisYearLikeStoreNAT)
                _items.Add("StoreCountLikeStoreNAT", _storeCountLikeStoreNAT)
                _items.Add("SalesThisYearLikeStoreNSW", _salesThisYearLikeStoreNSW)
                _items.Add("SalesLastYearLikeStoreNSW", _salesLastYearLikeStoreNSW)
                _items.Add("BudgetThisYearLikeStoreNSW", _budgetThisYearLikeStoreNSW)
                _items.Add("StoreCountLikeStoreNSW", _storeCountLikeStoreNSW)
                _items.Add("SalesThisYearLikeStoreWA", _salesThisYearLikeStoreWA)
                _items.Add("SalesLastYearLikeStoreWA", _salesLastYearLikeStoreWA)
                _items.Add("BudgetThisYearLikeStoreWA", _budgetThisYearLikeStoreWA)
                _items.Add("StoreCountLikeStoreWA", _storeCountLikeStoreWA)
                _items.Add("SalesThisYearLikeStoreNT", _salesThisYearLikeStoreNT)
                _items.Add("SalesLastYearLikeStoreNT", _salesLastYearLikeStoreNT)
                _items.Add("BudgetThisYearLikeStoreNT", _budgetThisYearLikeStoreNT)
                _items.Add("StoreCountLikeStoreNT", _storeCountLikeStoreNT)
                _items.Add("SalesThisYearLikeStoreQLD", _salesThisYearLikeStoreQLD)
                _items.Add("SalesLastYearLikeStoreQLD", _salesLastYearLikeStoreQLD)
                _items.Add("BudgetThisYearLikeStoreQLD", _budgetThisYearLikeStoreQLD)
                _items.Add("StoreCountLikeStoreQLD", _storeCountLikeStoreQLD)
                _items.Add("SalesThisYearLikeStoreSA", _salesThisYearLikeStoreSA)
                _items.Add("SalesLastYearLikeStoreSA", _salesLastYearLikeStoreSA)
                _items.Add("BudgetThisYearLikeStoreSA", _budgetThisYearLikeStoreSA)
                _items.Add("StoreCountLikeStoreSA", _storeCountLikeStoreSA)
                _items.Add("SalesThisYearLikeStoreVIC", _salesThisYearLikeStoreVIC)
                _items.Add("SalesLastYearLikeStoreVIC", _salesLastYearLikeStoreVIC)
                _items.Add("BudgetThisYearLikeStoreVIC", _budgetThisYearLikeStoreVIC)
                ' After this Add the dictionary holds 58 entries: StoreType, SalesDay and the 56
                ' figures.
                _items.Add("StoreCountLikeStoreVIC", _storeCountLikeStoreVIC)
            End If
            ' Two reads with no property set in between return the same dictionary object. A
            ' set in between makes the next read return a new one, while the old one keeps its
            ' old values.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Empty is created on the first read and then shared. Every later read returns this same
    ''' instance.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SummaryDailySales
    ''' <summary>
    ''' Empty is Shared, so every caller gets the same object. Its properties remain public and
    ''' writable, so a value set through Empty is seen by every later reader of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SummaryDailySales
        Get
            ' The instance is filled through the setters, so each assignment also clears the
            ' new instance's _items before any Items read.
            If _empty Is Nothing Then
                ' New runs the parameterless constructor, so the instance starts with StoreType
                ' Nothing, the default Date and zero figures until the assignments below overwrite
                ' them.
                Dim emptyInstance As New SummaryDailySales
                ' The With block applies each assignment to emptyInstance, which is not yet stored
                ' in _empty.
                With emptyInstance
                    ' StoreType is String.Empty and SalesDay is DATETIME_NULL, matching the
                    ' fallbacks of the dictionary constructor. Every figure is set to zero.
                    .StoreType = String.Empty
                    ' Setting SalesDay here replaces the default Date left by the parameterless
                    ' constructor with the same marker that the data constructors use.
                    .SalesDay = MxConstants.DATETIME_NULL
                    ' Decimal.Zero equals the value the field initializers already gave, so the
                    ' figure assignments change no value. The instance is exactly
                    ' SummaryDailySales, so no override runs, and each setter only clears _items
                    ' again.
                    .SalesThisYearNAT = Decimal.Zero
                    .SalesLastYearNAT = Decimal.Zero
                    .BudgetThisYearNAT = Decimal.Zero
                    .StoreCountNAT = Decimal.Zero
                    .SalesThisYearNSW = Decimal.Zero
                    .SalesLastYearNSW = Decimal.Zero
                    .BudgetThisYearNSW = Decimal.Zero
                    .StoreCountNSW = Decimal.Zero
                    .SalesThisYearWA = Decimal.Zero
                    .SalesLastYearWA = Decimal.Zero
                    .BudgetThisYearWA = Decimal.Zero
                    .StoreCountWA = Decimal.Zero
                    .SalesThisYearNT = Decimal.Zero
                    .SalesLastYearNT = Decimal.Zero
                    .BudgetThisYearNT = Decimal.Zero
                    .StoreCountNT = Decimal.Zero
                    .SalesThisYearQLD = Decimal.Zero
                    .SalesLastYearQLD = Decimal.Zero
                    .BudgetThisYearQLD = Decimal.Zero
                    .StoreCountQLD = Decimal.Zero
                    .SalesThisYearSA = Decimal.Zero
                    .SalesLastYearSA = Decimal.Zero
                    .BudgetThisYearSA = Decimal.Zero
                    .StoreCountSA = Decimal.Zero
                    .SalesThisYearVIC = Decimal.Zero
                    .SalesLastYearVIC = Decimal.Zero
                    .BudgetThisYearVIC = Decimal.Zero
                    .StoreCountVIC = Decimal.Zero
                    ' The like-store figures are zeroed in the same order as the all-store figures
                    ' above.
                    .SalesThisYearLikeStoreNAT = Decimal.Zero
                    .SalesLastYearLikeStoreNAT = Decimal.Zero
                    .BudgetThisYearLikeStoreNAT = Decimal.Zero
                    .StoreCountLikeStoreNAT = Decimal.Zero
                    .SalesThisYearLikeStoreNSW = Decimal.Zero
                    .SalesLastYearLikeStoreNSW = Decimal.Zero
                    .BudgetThisYearLikeStoreNSW = Decimal.Zero
                    .StoreCountLikeStoreNSW = Decimal.Zero
                    .SalesThisYearLikeStoreWA = Decimal.Zero
                    .SalesLastYearLikeStoreWA = Decimal.Zero
                    .BudgetThisYearLikeStoreWA = Decimal.Zero
                    .StoreCountLikeStoreWA = Decimal.Zero
                    .SalesThisYearLikeStoreNT = Decimal.Zero
                    .SalesLastYearLikeStoreNT = Decimal.Zero
                    .BudgetThisYearLikeStoreNT = Decimal.Zero
                    .StoreCountLikeStoreNT = Decimal.Zero
                    .SalesThisYearLikeStoreQLD = Decimal.Zero
                    .SalesLastYearLikeStoreQLD = Decimal.Zero
                    .BudgetThisYearLikeStoreQLD = Decimal.Zero
                    .StoreCountLikeStoreQLD = Decimal.Zero
                    .SalesThisYearLikeStoreSA = Decimal.Zero
                    .SalesLastYearLikeStoreSA = Decimal.Zero
                    .BudgetThisYearLikeStoreSA = Decimal.Zero
                    .StoreCountLikeStoreSA = Decimal.Zero
                    .SalesThisYearLikeStoreVIC = Decimal.Zero
                    .SalesLastYearLikeStoreVIC = Decimal.Zero
                    .BudgetThisYearLikeStoreVIC = Decimal.Zero
                    ' This is the last of the 56 figure assignments. Every field of the instance
                    ' has now been set explicitly.
                    .StoreCountLikeStoreVIC = Decimal.Zero
                End With
                ' The shared field is assigned only after the With block. If any setter throws,
                ' _empty stays Nothing and the next read starts over with a new instance.
                _empty = emptyInstance
            End If
            ' Later reads skip the If block and return the stored instance without rebuilding it.
            Return _empty

        End Get
    End Property

    ''' <summary>
    ''' Builds the list by name through reflection. Type.GetProperty returns Nothing for a name
    ''' that does not exist. A renamed property must therefore be renamed here as well, or the
    ''' entry becomes Nothing with no compile error. The order matches the fields, the full
    ''' constructor's parameters and the Items keys. A new collection is built on every call, so
    ''' a caller may change the result without affecting other callers.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' info starts empty and gets exactly 58 entries, one for each Add below, in the order the
        ' Items keys are added.
        Dim info As New PropertyInfoCollection
        ' The type is fixed to this class rather than taken from the runtime object, so
        ' properties added in a derived class are not listed.
        Dim type As Type = GetType(SummaryDailySales)
        ' Each name here matches a Public property declared in this class, and GetProperty with
        ' only a name searches public properties. Each lookup therefore finds its property for as
        ' long as the names match.
        info.Add(type.GetProperty("StoreType"))
        ' The PropertyInfo objects describe the declared type. Calling GetValue with one of them
        ' on a derived instance still runs that instance's override of the getter.
        info.Add(type.GetProperty("SalesDay"))
        info.Add(type.GetProperty("SalesThisYearNAT"))
        info.Add(type.GetProperty("SalesLastYearNAT"))
        info.Add(type.GetProperty("BudgetThisYearNAT"))
        info.Add(type.GetProperty("StoreCountNAT"))
        info.Add(type.GetProperty("SalesThisYearNSW"))
        info.Add(type.GetProperty("SalesLastYearNSW"))
        info.Add(type.GetProperty("BudgetThisYearNSW"))
        info.Add(type.GetProperty("StoreCountNSW"))
        info.Add(type.GetProperty("SalesThisYearWA"))
        info.Add(type.GetProperty("SalesLastYearWA"))
        info.Add(type.GetProperty("BudgetThisYearWA"))
        info.Add(type.GetProperty("StoreCountWA"))
        info.Add(type.GetProperty("SalesThisYearNT"))
        info.Add(type.GetProperty("SalesLastYearNT"))
        info.Add(type.GetProperty("BudgetThisYearNT"))
        info.Add(type.GetProperty("StoreCountNT"))
        info.Add(type.GetProperty("SalesThisYearQLD"))
        info.Add(type.GetProperty("SalesLastYearQLD"))
        info.Add(type.GetProperty("BudgetThisYearQLD"))
        info.Add(type.GetProperty("StoreCountQLD"))
        info.Add(type.GetProperty("SalesThisYearSA"))
        info.Add(type.GetProperty("SalesLastYearSA"))
        info.Add(type.GetProperty("BudgetThisYearSA"))
        info.Add(type.GetProperty("StoreCountSA"))
        info.Add(type.GetProperty("SalesThisYearVIC"))
        info.Add(type.GetProperty("SalesLastYearVIC"))
        info.Add(type.GetProperty("BudgetThisYearVIC"))
        info.Add(type.GetProperty("StoreCountVIC"))
        ' The like-store names begin at the 31st Add, matching the 31st Items key and the 31st
        ' argument of the full constructor.
        info.Add(type.GetProperty("SalesThisYearLikeStoreNAT"))
        info.Add(type.GetProperty("SalesLastYearLikeStoreNAT"))
        info.Add(type.GetProperty("BudgetThisYearLikeStoreNAT"))
        info.Add(type.GetProperty("StoreCountLikeStoreNAT"))
        info.Add(type.GetProperty("SalesThisYearLikeStoreNSW"))
        info.Add(type.GetProperty("SalesLastYearLikeStoreNSW"))
        info.Add(type.GetProperty("BudgetThisYearLikeStoreNSW"))
        info.Add(type.GetProperty("StoreCountLikeStoreNSW"))
        info.Add(type.GetProperty("SalesThisYearLikeStoreWA"))
        info.Add(type.GetProperty("SalesLastYearLikeStoreWA"))
        info.Add(type.GetProperty("BudgetThisYearLikeStoreWA"))
        info.Add(type.GetProperty("StoreCountLikeStoreWA"))
        info.Add(type.GetProperty("SalesThisYearLikeStoreNT"))
        info.Add(type.GetProperty("SalesLastYearLikeStoreNT"))
        info.Add(type.GetProperty("BudgetThisYearLikeStoreNT"))
        info.Add(type.GetProperty("StoreCountLikeStoreNT"))
        info.Add(type.GetProperty("SalesThisYearLikeStoreQLD"))
        info.Add(type.GetProperty("SalesLastYearLikeStoreQLD"))
        info.Add(type.GetProperty("BudgetThisYearLikeStoreQLD"))
        info.Add(type.GetProperty("StoreCountLikeStoreQLD"))
        info.Add(type.GetProperty("SalesThisYearLikeStoreSA"))
        info.Add(type.GetProperty("SalesLastYearLikeStoreSA"))
        info.Add(type.GetProperty("BudgetThisYearLikeStoreSA"))
        info.Add(type.GetProperty("StoreCountLikeStoreSA"))
        info.Add(type.GetProperty("SalesThisYearLikeStoreVIC"))
        info.Add(type.GetProperty("SalesLastYearLikeStoreVIC"))
        info.Add(type.GetProperty("BudgetThisYearLikeStoreVIC"))
        ' This is the 58th entry, so the result has the same count as the Items keys.
        info.Add(type.GetProperty("StoreCountLikeStoreVIC"))
        Return info
    End Function

    ''' <summary>
    ''' Reader columns carry the same names as the properties, so the reader mapping is the same
    ''' list that PropertyInformation returns.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Delegating keeps the reader mapping identical to the property list. Because
        ' PropertyInformation builds a new collection on each call, the result here is also a
        ' fresh collection that a caller may change without affecting other callers.
        Return PropertyInformation()
    End Function

End Class

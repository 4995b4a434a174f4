' Carries one set of supply order totals (taxable and non-taxable amounts, tax, item and shipped
' counts, shipped amount and discount) as a serializable business object. It is filled from
' values, a DataRow, the current IDataReader record, or an IDictionary. Setters clear the cached
' Items dictionary so it is rebuilt on its next read, and PropertyInformation lists the public
' properties through reflection for the list's data reader. Non-taxable, taxable and discount
' amounts are Decimal, while tax, item count, shipped quantity and shipped amount are Double. That
' split holds in every constructor, in Items and in Empty.
Option Explicit On
Option Strict On


Imports Brinofen.Common.Domain
Imports System.Reflection
Imports System.Xml.Serialization


Imports System
Imports RENVATEC.Utilities


<Serializable()> _
Public Class TransactionSupplyOrderTotals
    Inherits MxBusinessObject

#Region "Constructors"

    ''' <summary>
    ''' Leaves every field at zero rather than MinValue; Empty starts from this constructor and then
    ''' assigns the markers.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Arguments go straight into the fields with no range checks. The parameter types fix which
    ''' totals are Decimal and which are Double, so a caller holding Decimal sums must convert the
    ''' Double ones.
    ''' </summary>
    Public Sub New(ByVal nonTaxableAmount As Decimal, ByVal taxableAmount As Decimal, ByVal taxAmount As Double, ByVal noOfItems As Double, ByVal fShipped_Qty As Double, _
                   ByVal shippedAmt As Double, ByVal discountAmount As Decimal)
        MyBase.New()
        Me._nonTaxableAmount = nonTaxableAmount
        Me._taxableAmount = taxableAmount
        Me._taxAmount = taxAmount
        Me._noOfItems = noOfItems
        Me._fShipped_Qty = fShipped_Qty
        Me._shippedAmt = shippedAmt
        Me._discountAmount = discountAmount
    End Sub


    ''' <summary>
    ''' Reads each column by its literal name, with the field type's MinValue as the default; the
    ''' column "fShipped_Qty" keeps the property's own spelling.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        Me._nonTaxableAmount = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "NonTaxableAmount", Decimal.MinValue)
        Me._taxableAmount = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TaxableAmount", Decimal.MinValue)
        Me._taxAmount = MxDataUtility.TryGetValueFromRow(Of Double)(row, "TaxAmount", Double.MinValue)
        Me._noOfItems = MxDataUtility.TryGetValueFromRow(Of Double)(row, "NoOfItems", Double.MinValue)
        Me._fShipped_Qty = MxDataUtility.TryGetValueFromRow(Of Double)(row, "fShipped_Qty", Double.MinValue)
        Me._shippedAmt = MxDataUtility.TryGetValueFromRow(Of Double)(row, "ShippedAmt", Double.MinValue)
        Me._discountAmount = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "DiscountAmount", Decimal.MinValue)
    End Sub

    ''' <summary>
    ''' Reads only the current record without calling Read. With closeAfterRead at its default of
    ''' True the reader is closed afterwards, which is why TransactionSupplyOrderTotalsList passes
    ''' False inside its Read loop.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        Me._nonTaxableAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "NonTaxableAmount", Decimal.MinValue)
        Me._taxableAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TaxableAmount", Decimal.MinValue)
        Me._taxAmount = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "TaxAmount", Double.MinValue)
        Me._noOfItems = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "NoOfItems", Double.MinValue)
        Me._fShipped_Qty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "fShipped_Qty", Double.MinValue)
        Me._shippedAmt = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ShippedAmt", Double.MinValue)
        Me._discountAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "DiscountAmount", Decimal.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same keys that Items writes, with MinValue as the default for each field.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        Me._nonTaxableAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "NonTaxableAmount", Decimal.MinValue)
        Me._taxableAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxableAmount", Decimal.MinValue)
        Me._taxAmount = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "TaxAmount", Double.MinValue)
        Me._noOfItems = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "NoOfItems", Double.MinValue)
        Me._fShipped_Qty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "fShipped_Qty", Double.MinValue)
        Me._shippedAmt = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ShippedAmt", Double.MinValue)
        Me._discountAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "DiscountAmount", Decimal.MinValue)
    End Sub

#End Region

#Region "Properties"

    Public Property NonTaxableAmount() As Decimal
        Get
            Return Me._nonTaxableAmount
        End Get
        Set(ByVal Value As Decimal)
            ' Clearing _items makes Items rebuild on its next read; each setter below follows this
            ' pattern, and one that skipped it would leave Items stale.
            Me._nonTaxableAmount = Value
            Me._items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nonTaxableAmount As Decimal

    Public Property TaxableAmount() As Decimal
        Get
            Return Me._taxableAmount
        End Get
        Set(ByVal Value As Decimal)
            Me._taxableAmount = Value
            Me._items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxableAmount As Decimal

    Public Property TaxAmount() As Double
        Get
            Return Me._taxAmount
        End Get
        Set(ByVal Value As Double)
            Me._taxAmount = Value
            Me._items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxAmount As Double

    Public Property NoOfItems() As Double
        Get
            Return Me._noOfItems
        End Get
        Set(ByVal Value As Double)
            Me._noOfItems = Value
            Me._items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfItems As Double

    Public Property fShipped_Qty() As Double
        Get
            Return Me._fShipped_Qty
        End Get
        Set(ByVal Value As Double)
            Me._fShipped_Qty = Value
            Me._items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fShipped_Qty As Double

    Public Property ShippedAmt() As Double
        Get
            Return Me._shippedAmt
        End Get
        Set(ByVal Value As Double)
            Me._shippedAmt = Value
            Me._items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _shippedAmt As Double

    Public Property DiscountAmount() As Decimal
        Get
            Return Me._discountAmount
        End Get
        Set(ByVal Value As Decimal)
            Me._discountAmount = Value
            Me._items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discountAmount As Decimal


    ''' <summary>
    ''' A lazily built snapshot of the fields, boxed with their declared types, so consumers see
    ''' Double for TaxAmount and Decimal for TaxableAmount. XmlIgnore keeps this derived view out of
    ''' XML output.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("NonTaxableAmount", _nonTaxableAmount)
                Me._items.Add("TaxableAmount", _taxableAmount)
                Me._items.Add("TaxAmount", _taxAmount)
                Me._items.Add("NoOfItems", _noOfItems)
                Me._items.Add("fShipped_Qty", _fShipped_Qty)
                Me._items.Add("ShippedAmt", _shippedAmt)
                Me._items.Add("DiscountAmount", _discountAmount)
            End If
            Return Me._items
        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Created on the first read and then shared by all callers, with every field set to its type's
    ''' MinValue through the setters. Because the instance is mutable, assigning any property on it
    ''' changes what every later read of Empty returns.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionSupplyOrderTotals
        Get
            If (_empty Is Nothing) Then
                Dim emptyInstance As New TransactionSupplyOrderTotals
                With emptyInstance
                    .NonTaxableAmount = Decimal.MinValue
                    .TaxableAmount = Decimal.MinValue
                    .TaxAmount = Double.MinValue
                    .NoOfItems = Double.MinValue
                    .fShipped_Qty = Double.MinValue
                    .ShippedAmt = Double.MinValue
                    .DiscountAmount = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As TransactionSupplyOrderTotals

#End Region

#Region "Reader, Binding, and Serialization Support Methods"

    ''' <summary>
    ''' Builds a new collection on every call by looking up each property name through reflection,
    ''' in the fixed order below. Type.GetProperty returns Nothing when no public property has that
    ''' name, so renaming a property without updating its string here adds Nothing to the
    ''' collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        Dim t As Type = GetType(TransactionSupplyOrderTotals)

        result.Add(t.GetProperty("NonTaxableAmount"))
        result.Add(t.GetProperty("TaxableAmount"))
        result.Add(t.GetProperty("TaxAmount"))
        result.Add(t.GetProperty("NoOfItems"))
        result.Add(t.GetProperty("fShipped_Qty"))
        result.Add(t.GetProperty("ShippedAmt"))
        result.Add(t.GetProperty("DiscountAmount"))

        Return result

    End Function

#End Region

End Class

' Holds five order total figures, two Decimal amounts and three Double values, as a business
' object that can be built directly or filled from a DataRow, from a data reader's current row, or
' from a dictionary. Every loader passes the field type's MinValue as the fallback, which matches
' the values given to the shared Empty instance. Items exposes the figures as a name-to-value
' dictionary that is built lazily and cleared by each setter. PropertyInformation lists the same
' five properties in the same order, for the list's data reader.
#Region " Namespace Imports "

Imports System.Xml.Serialization

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

#End Region

''' -----------------------------------------------------------------------------
''' <summary>
''' This is the business object for the entity <see cref="TransactionSalesOrderTotals" />.
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable()> _
Public Class TransactionSalesOrderTotals
        Inherits MxBusinessObject

#Region " Fields "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _nonTaxableAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taxableAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taxAmount As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _shippedAmt As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _noOfItems As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionSalesOrderTotals

    ''' <summary>
    ''' Cached snapshot for Items, where Nothing means it must be rebuilt. The values are boxed when
    ''' it is built, so it holds copies rather than live links to the fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Properties "

    Public Property NonTaxableAmount() As Decimal
        Get
            Return _nonTaxableAmount
        End Get
        Set(ByVal value As Decimal)
            _nonTaxableAmount = value
            ' Dropping the cache makes the next Items read rebuild with the new value. These
            ' setters raise no change notification and assign even when the value is unchanged.
            _items = Nothing
        End Set
    End Property

    Public Property TaxableAmount() As Decimal
        Get
            Return _taxableAmount
        End Get
        Set(ByVal value As Decimal)
            _taxableAmount = value
            _items = Nothing
        End Set
    End Property

    Public Property TaxAmount() As Double
        Get
            Return _taxAmount
        End Get
        Set(ByVal value As Double)
            _taxAmount = value
            _items = Nothing
        End Set
    End Property

    Public Property ShippedAmt() As Double
        Get
            Return _shippedAmt
        End Get
        Set(ByVal value As Double)
            _shippedAmt = value
            _items = Nothing
        End Set
    End Property

    Public Property NoOfItems() As Double
        Get
            Return _noOfItems
        End Get
        Set(ByVal value As Double)
            _noOfItems = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region " Constructors "

    ''' <summary>
    ''' This will create a new instance of <see cref="TransactionSalesOrderTotals" />.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' This will create a new instance of <see cref="TransactionSalesOrderTotals" />.
    ''' </summary>
    Public Sub New(ByVal nonTaxableAmount As Decimal, ByVal taxableAmount As Decimal, _
                   ByVal taxAmount As Double, ByVal shippedAmt As Double, ByVal noOfItems As Double)
        MyBase.New()
        _nonTaxableAmount = nonTaxableAmount
        _taxableAmount = taxableAmount
        _taxAmount = taxAmount
        _shippedAmt = shippedAmt
        _noOfItems = noOfItems
    End Sub

    ''' <summary>
    ''' This will create a new instance of <see cref="TransactionSalesOrderTotals" />.
    ''' </summary>
    ''' <param name="row" type="DataRow">
    ''' 	<para>
    ''' An open data row.
    ''' 	</para>
    ''' </param>
    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        ' Decimal.MinValue is passed as the fallback, the same marker Empty uses for this field.
        _nonTaxableAmount = MxDataUtility.TryGetValueFromRow(row, "NonTaxableAmount", Decimal.MinValue)
        _taxableAmount = MxDataUtility.TryGetValueFromRow(row, "TaxableAmount", Decimal.MinValue)
        _taxAmount = MxDataUtility.TryGetValueFromRow(row, "TaxAmount", Double.MinValue)
        _shippedAmt = MxDataUtility.TryGetValueFromRow(row, "ShippedAmt", Double.MinValue)
        _noOfItems = MxDataUtility.TryGetValueFromRow(row, "NoOfItems", Double.MinValue)
    End Sub

    ''' <summary>
    ''' This will create a new instance of <see cref="TransactionSalesOrderTotals" />.
    ''' </summary>
    ''' <param name="reader" type="IDataReader">
    ''' 	<para>
    ''' An open data reader.
    ''' 	</para>
    ''' </param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads only the reader's current row and never calls Read, so the caller must have
        ' advanced the reader first. With the default closeAfterRead of True the reader is closed
        ' after this one row, which is why the list constructor passes False.
        MyBase.New()
        _nonTaxableAmount = MxDataUtility.TryGetValueFromReader(reader, "NonTaxableAmount", Decimal.MinValue)
        _taxableAmount = MxDataUtility.TryGetValueFromReader(reader, "TaxableAmount", Decimal.MinValue)
        _taxAmount = MxDataUtility.TryGetValueFromReader(reader, "TaxAmount", Double.MinValue)
        _shippedAmt = MxDataUtility.TryGetValueFromReader(reader, "ShippedAmt", Double.MinValue)
        _noOfItems = MxDataUtility.TryGetValueFromReader(reader, "NoOfItems", Double.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' This will create a new instance of <see cref="TransactionSalesOrderTotals" />.
    ''' </summary>
    ''' <param name="dictionary" type="IDictionary">
    ''' 	<para>
    ''' A dictionary of values.
    ''' 	</para>
    ''' </param>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        ' Uses the same five keys and fallbacks as the row and reader constructors, so the key
        ' strings must stay in step with the property names.
        _nonTaxableAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "NonTaxableAmount", Decimal.MinValue)
        _taxableAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "TaxableAmount", Decimal.MinValue)
        _taxAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "TaxAmount", Double.MinValue)
        _shippedAmt = MxDataUtility.TryGetValueFromDictionary(dictionary, "ShippedAmt", Double.MinValue)
        _noOfItems = MxDataUtility.TryGetValueFromDictionary(dictionary, "NoOfItems", Double.MinValue)
    End Sub

#End Region

#Region " Interface Implementations "

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built on the first read after construction or after any setter.
            ' For example, setting TaxAmount to 5 clears the cache, and the next read returns a
            ' new dictionary whose TaxAmount entry is 5.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("NonTaxableAmount", _nonTaxableAmount)
                _items.Add("TaxableAmount", _taxableAmount)
                _items.Add("TaxAmount", _taxAmount)
                _items.Add("ShippedAmt", _shippedAmt)
                _items.Add("NoOfItems", _noOfItems)
            End If
            ' Returns the cached instance itself, so changes a caller makes to it stay visible
            ' until the next setter clears it.
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As TransactionSalesOrderTotals
        Get
            If _empty Is Nothing Then
                ' The instance is filled in a local and stored in the shared field only after all
                ' five values are set. Empty is one shared instance, so setting a property on it
                ' changes what every later Empty read returns.
                Dim emptyInstance As New TransactionSalesOrderTotals
                With emptyInstance
                    .NonTaxableAmount = Decimal.MinValue
                    .TaxableAmount = Decimal.MinValue
                    .TaxAmount = Double.MinValue
                    .ShippedAmt = Double.MinValue
                    .NoOfItems = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Builds a new collection on each call, in the same order as the Items keys. GetProperty
        ' returns Nothing for an unknown name, so a renamed property must be renamed here too.
        Dim pic As New PropertyInfoCollection
        Dim t As Type = GetType(TransactionSalesOrderTotals)
        pic.Add(t.GetProperty("NonTaxableAmount"))
        pic.Add(t.GetProperty("TaxableAmount"))
        pic.Add(t.GetProperty("TaxAmount"))
        pic.Add(t.GetProperty("ShippedAmt"))
        pic.Add(t.GetProperty("NoOfItems"))
        Return pic
    End Function
#End Region

End Class

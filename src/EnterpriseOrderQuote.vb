' Holds one vendor's quote on an enterprise order: its IDs, vendor, the money amounts and a
' validity byte. An instance can be filled from explicit values, from the current row of an
' IDataReader, from a dictionary keyed by column name, or by copying another instance. Items
' builds a name-to-value dictionary only when first read and keeps it, and every property setter
' drops it so the next read reflects the change. Empty is a shared marker instance whose fields
' hold MinValue, empty strings or zero. EnterpriseOrderQuoteList walks a reader row by row,
' building one quote per row, and closes the reader when it is done.
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EnterpriseOrderQuote : Inherits MxBusinessObject

#Region "Fields"

    ''' <summary>
    ''' Numeric fields use their type's MinValue as the "no value" marker when loaded from a reader
    ''' or dictionary, and in Empty, so zero stays a real amount.
    ''' </summary>
    Private _transactionEnterpriseOrderQuoteID As Integer
    Private _transactionEnterpriseOrderID As Integer
    Private _quoteReference As String
    Private _vendorID As Long
    Private _vendorName As String
    Private _cost As Decimal
    Private _tax As Decimal
    Private _freight As Decimal
    Private _subTotal As Decimal
    Private _discount As Decimal
    Private _total As Decimal
    ''' <summary>
    ''' Zero is what the reader, dictionary and Empty paths store when no value is supplied.
    ''' </summary>
    Private _valid As Byte

    ''' <summary>
    ''' Created on the first read of Empty and then reused by every caller.
    ''' </summary>
    Private Shared _empty As EnterpriseOrderQuote
    ''' <summary>
    ''' Cache behind Items; Nothing means it must be rebuilt on the next read.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

#End Region

#Region "Properties"

    Public Property TransactionEnterpriseOrderQuoteID() As Integer
        Get
            Return Me._transactionEnterpriseOrderQuoteID
        End Get
        Set(ByVal value As Integer)
            ' Clearing the cache here, as every setter below does, keeps Items from returning a
            ' value from before the change.
            Me._transactionEnterpriseOrderQuoteID = value
            _items = Nothing
        End Set
    End Property

    Public Property TransactionEnterpriseOrderID() As Integer
        Get
            Return Me._transactionEnterpriseOrderID
        End Get
        Set(ByVal value As Integer)
            Me._transactionEnterpriseOrderID = value
            _items = Nothing
        End Set
    End Property

    Public Property QuoteReference() As String
        Get
            Return Me._quoteReference
        End Get
        Set(ByVal value As String)
            Me._quoteReference = value
            _items = Nothing
        End Set
    End Property

    Public Property VendorID() As Long
        Get
            Return Me._vendorID
        End Get
        Set(ByVal value As Long)
            Me._vendorID = value
            _items = Nothing
        End Set
    End Property

    Public Property VendorName() As String
        Get
            Return Me._vendorName
        End Get
        Set(ByVal value As String)
            Me._vendorName = value
            _items = Nothing
        End Set
    End Property

    Public Property Cost() As Decimal
        Get
            Return Me._cost
        End Get
        Set(ByVal value As Decimal)
            Me._cost = value
            _items = Nothing
        End Set
    End Property

    Public Property Tax() As Decimal
        Get
            Return Me._tax
        End Get
        Set(ByVal value As Decimal)
            Me._tax = value
            _items = Nothing
        End Set
    End Property

    Public Property Freight() As Decimal
        Get
            Return Me._freight
        End Get
        Set(ByVal value As Decimal)
            Me._freight = value
            _items = Nothing
        End Set
    End Property

    Public Property SubTotal() As Decimal
        Get
            Return Me._subTotal
        End Get
        Set(ByVal value As Decimal)
            Me._subTotal = value
            _items = Nothing
        End Set
    End Property

    Public Property Discount() As Decimal
        Get
            Return Me._discount
        End Get
        Set(ByVal value As Decimal)
            Me._discount = value
            _items = Nothing
        End Set
    End Property

    Public Property Total() As Decimal
        Get
            Return Me._total
        End Get
        Set(ByVal value As Decimal)
            Me._total = value
            _items = Nothing
        End Set
    End Property

    Public Property Valid() As Byte
        Get
            Return Me._valid
        End Get
        Set(ByVal value As Byte)
            Me._valid = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves every field at its .NET default: zero for numbers, Nothing for strings. These differ
    ''' from the MinValue markers used by the other constructors and by Empty.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly, so no setter runs; _items is still Nothing from construction, so
    ''' the first read of Items builds it from these values.
    ''' </summary>
    Public Sub New(ByVal transactionEnterpriseOrderQuoteID As Integer, _
                    ByVal transactionEnterpriseOrderID As Integer, _
                    ByVal quoteReference As String, _
                    ByVal vendorID As Long, _
                    ByVal vendorName As String, _
                    ByVal cost As Decimal, _
                    ByVal tax As Decimal, _
                    ByVal freight As Decimal, _
                    ByVal subTotal As Decimal, _
                    ByVal discount As Decimal, _
                    ByVal total As Decimal, _
                    ByVal valid As Byte)
        MyBase.New()

        Me._transactionEnterpriseOrderQuoteID = transactionEnterpriseOrderQuoteID
        Me._transactionEnterpriseOrderID = transactionEnterpriseOrderID
        Me._quoteReference = quoteReference
        Me._vendorID = vendorID
        Me._vendorName = vendorName
        Me._cost = cost
        Me._tax = tax
        Me._freight = freight
        Me._subTotal = subTotal
        Me._discount = discount
        Me._total = total
        Me._valid = valid
    End Sub

    ''' <summary>
    ''' Reads the row the reader is on now and never calls Read itself, so the caller must first
    ''' advance the reader to a row. Each column name is paired with its MinValue marker, passed as
    ''' the fallback to MxDataUtility.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()

        Me._transactionEnterpriseOrderQuoteID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TransactionEnterpriseOrderQuoteID", Integer.MinValue)
        Me._transactionEnterpriseOrderID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TransactionEnterpriseOrderID", Integer.MinValue)
        ' Here the string fallback is Nothing, while the dictionary constructor and Empty use
        ' String.Empty.
        Me._quoteReference = MxDataUtility.TryGetValueFromReader(Of String)(reader, "QuoteReference", Nothing)
        Me._vendorID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
        Me._vendorName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
        Me._cost = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Cost", Decimal.MinValue)
        Me._tax = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Tax", Decimal.MinValue)
        Me._freight = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Freight", Decimal.MinValue)
        Me._subTotal = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "SubTotal", Decimal.MinValue)
        Me._discount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Discount", Decimal.MinValue)
        Me._total = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Total", Decimal.MinValue)
        Me._valid = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "Valid", 0)

        ' EnterpriseOrderQuoteList passes False here so the reader stays open while it moves on to
        ' the next rows.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The keys match those written by Items, so a dictionary taken from one quote's Items can be
    ''' passed here to build a matching quote.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()

        Me._transactionEnterpriseOrderQuoteID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionEnterpriseOrderQuoteID", Integer.MinValue)
        Me._transactionEnterpriseOrderID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionEnterpriseOrderID", Integer.MinValue)
        Me._quoteReference = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "QuoteReference", String.Empty)
        Me._vendorID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
        Me._vendorName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
        Me._cost = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Cost", Decimal.MinValue)
        Me._tax = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Tax", Decimal.MinValue)
        Me._freight = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Freight", Decimal.MinValue)
        Me._subTotal = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "SubTotal", Decimal.MinValue)
        Me._discount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Discount", Decimal.MinValue)
        Me._total = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Total", Decimal.MinValue)
        Me._valid = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "Valid", 0)
    End Sub

    ''' <summary>
    ''' Copies through the public properties, so each setter clears _items. The copy builds its own
    ''' cache and shares none with source.
    ''' </summary>
    Public Sub New(ByVal source As EnterpriseOrderQuote)
        MyBase.New()

        TransactionEnterpriseOrderQuoteID = source.TransactionEnterpriseOrderQuoteID
        TransactionEnterpriseOrderID = source.TransactionEnterpriseOrderID
        QuoteReference = source.QuoteReference
        VendorID = source.VendorID
        VendorName = source.VendorName
        Cost = source.Cost
        Tax = source.Tax
        Freight = source.Freight
        SubTotal = source.SubTotal
        Discount = source.Discount
        Total = source.Total
        Valid = source.Valid
    End Sub
#End Region

#Region "Exported Properties"

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built at most once between changes. For example, after Cost is set to 5, _items is
            ' Nothing, so the next read builds a new dictionary whose "Cost" entry is 5.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                ' The keys follow the column names used by the reader and dictionary constructors.
                _items.Add("TransactionEnterpriseOrderQuoteID", Me._transactionEnterpriseOrderQuoteID)
                _items.Add("TransactionEnterpriseOrderID", Me._transactionEnterpriseOrderID)
                _items.Add("QuoteReference", Me._quoteReference)
                _items.Add("VendorID", Me._vendorID)
                _items.Add("VendorName", Me._vendorName)
                _items.Add("Cost", Me._cost)
                _items.Add("Tax", Me._tax)
                _items.Add("Freight", Me._freight)
                _items.Add("SubTotal", Me._subTotal)
                _items.Add("Discount", Me._discount)
                _items.Add("Total", Me._total)
                _items.Add("Valid", Me._valid)
            End If
            ' Returns the cached dictionary itself, not a copy, so later reads give back the same
            ' object until a setter clears it.
            Return _items
        End Get
    End Property

#End Region

#Region "Shared Properties"

    Public Shared ReadOnly Property Empty() As EnterpriseOrderQuote
        Get
            ' No lock guards this check, so two threads reading at once could each build an
            ' instance, and the last one assigned is kept.
            If _empty Is Nothing Then
                Dim emptyInstance As New EnterpriseOrderQuote()
                With emptyInstance
                    ' The setters are used here, so each one also clears the new instance's cache
                    ' before _empty is assigned.
                    .TransactionEnterpriseOrderQuoteID = Integer.MinValue
                    .TransactionEnterpriseOrderID = Integer.MinValue
                    .QuoteReference = String.Empty
                    .VendorID = Long.MinValue
                    .VendorName = String.Empty
                    .Cost = Decimal.MinValue
                    .Tax = Decimal.MinValue
                    .Freight = Decimal.MinValue
                    .SubTotal = Decimal.MinValue
                    .Discount = Decimal.MinValue
                    .Total = Decimal.MinValue
                    .Valid = 0
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

End Class

<Serializable()> _
Public Class EnterpriseOrderQuoteList : Inherits List(Of EnterpriseOrderQuote)

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Calls Read before each row is built, so a reader with no rows gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        While reader.Read()
            ' False keeps the reader open so the loop can go on to the next row.
            MyBase.Add(New EnterpriseOrderQuote(reader, False))
        End While
        ' The reader is closed once the rows run out; if the caller closed it already, nothing
        ' more is done.
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Builds a new list from a snapshot array taken by ToArray. Array covariance lets that array
    ''' be used as an IEnumerable(Of MxBusinessObject). The new list holds the same quote objects,
    ''' so later adds or removes on this list do not show up in it.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

#End Region

End Class

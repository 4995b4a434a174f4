' Holds six sales figures for one shift record: a transaction count plus five Decimal amounts. It
' fills them from a reader row, from a dictionary or from direct values, and exposes them through
' properties that report real changes. ShiftValidationList reads a multi-row reader into a list,
' creating each ShiftValidation with closeAfterRead False so that only the list closes the reader.
' Setters clear the _items cache that Items rebuilds on demand, and PropertyInformation gives the
' ordered property set that CreateReader hands to MxBusinessObjectDataReader.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Namespace DataValidation

    <Serializable()> _
    Public Class ShiftValidation
        Inherits EntityBase

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Stores the arguments as they are, with no range checks; a negative count or amount is
        ''' kept unchanged.
        ''' </summary>
        Public Sub New(ByVal transactionCount As Integer, ByVal grossSales As Decimal, ByVal netSales As Decimal, ByVal tax As Decimal, ByVal giftCardSales As Decimal, ByVal discount As Decimal)
            _transactionCount = transactionCount
            _grossSales = grossSales
            _netSales = netSales
            _tax = tax
            _giftCardSales = giftCardSales
            _discount = discount
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' The caller must have moved the reader onto a row with Read. The second argument of each
        ''' lookup matches what Empty assigns: Integer.MinValue for the count and Decimal.MinValue
        ''' for each amount.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _transactionCount = reader.TryGetValueFromReader("TransactionCount", Integer.MinValue)
            _grossSales = reader.TryGetValueFromReader("GrossSales", Decimal.MinValue)
            _netSales = reader.TryGetValueFromReader("NetSales", Decimal.MinValue)
            _tax = reader.TryGetValueFromReader("Tax", Decimal.MinValue)
            _giftCardSales = reader.TryGetValueFromReader("GiftCardSales", Decimal.MinValue)
            _discount = reader.TryGetValueFromReader("Discount", Decimal.MinValue)
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Uses the same keys and second arguments as the reader constructor, so a dictionary from
        ''' Items can be passed back in.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _transactionCount = dictionary.TryGetValueFromDictionary("TransactionCount", Integer.MinValue)
            _grossSales = dictionary.TryGetValueFromDictionary("GrossSales", Decimal.MinValue)
            _netSales = dictionary.TryGetValueFromDictionary("NetSales", Decimal.MinValue)
            _tax = dictionary.TryGetValueFromDictionary("Tax", Decimal.MinValue)
            _giftCardSales = dictionary.TryGetValueFromDictionary("GiftCardSales", Decimal.MinValue)
            _discount = dictionary.TryGetValueFromDictionary("Discount", Decimal.MinValue)
        End Sub

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionCount As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _grossSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _netSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _tax As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _giftCardSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _discount As Decimal

        ''' <summary>
        ''' A single shared instance, created on the first call to Empty and returned from then on.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As ShiftValidation
        ''' <summary>
        ''' Cache for Items; it is Nothing until it is read and again after any real change.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        Public Overridable Property TransactionCount() As Integer
            Get
                Return _transactionCount
            End Get
            Set(ByVal value As Integer)
                ' Raises the event only on a real change. The Items cache is cleared before the
                ' event, so a handler reading Items during the event sees the new values.
                If Not _transactionCount.Equals(value) Then
                    _transactionCount = value
                    _items = Nothing
                    OnPropertyChanged("TransactionCount")
                End If
            End Set
        End Property

        Public Overridable Property GrossSales() As Decimal
            Get
                Return _grossSales
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value and ignores scale, so changing 1.0 to 1.00
                ' raises no event and keeps the stored 1.0.
                If Not _grossSales.Equals(value) Then
                    _grossSales = value
                    _items = Nothing
                    OnPropertyChanged("GrossSales")
                End If
            End Set
        End Property

        Public Overridable Property NetSales() As Decimal
            Get
                Return _netSales
            End Get
            Set(ByVal value As Decimal)
                If Not _netSales.Equals(value) Then
                    _netSales = value
                    _items = Nothing
                    OnPropertyChanged("NetSales")
                End If
            End Set
        End Property

        Public Overridable Property Tax() As Decimal
            Get
                Return _tax
            End Get
            Set(ByVal value As Decimal)
                If Not _tax.Equals(value) Then
                    _tax = value
                    _items = Nothing
                    OnPropertyChanged("Tax")
                End If
            End Set
        End Property

        Public Overridable Property GiftCardSales() As Decimal
            Get
                Return _giftCardSales
            End Get
            Set(ByVal value As Decimal)
                If Not _giftCardSales.Equals(value) Then
                    _giftCardSales = value
                    _items = Nothing
                    OnPropertyChanged("GiftCardSales")
                End If
            End Set
        End Property

        Public Overridable Property Discount() As Decimal
            Get
                Return _discount
            End Get
            Set(ByVal value As Decimal)
                If Not _discount.Equals(value) Then
                    _discount = value
                    _items = Nothing
                    OnPropertyChanged("Discount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Rebuilt from the fields only when _items is Nothing. The keys match the column names the
        ''' constructors read, so the dictionary can go back into the IDictionary constructor.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("TransactionCount", _transactionCount)
                    _items.Add("GrossSales", _grossSales)
                    _items.Add("NetSales", _netSales)
                    _items.Add("Tax", _tax)
                    _items.Add("GiftCardSales", _giftCardSales)
                    _items.Add("Discount", _discount)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' A new instance holds 0 in every field, so each of the six MinValue assignments here
        ''' counts as a change and raises an event. Every caller gets this same object, so a change
        ''' made through one caller shows to all.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As ShiftValidation
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New ShiftValidation
                    With emptyInstance
                        .TransactionCount = Integer.MinValue
                        .GrossSales = Decimal.MinValue
                        .NetSales = Decimal.MinValue
                        .Tax = Decimal.MinValue
                        .GiftCardSales = Decimal.MinValue
                        .Discount = Decimal.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on each call. A name that matches no public property yields
        ''' Nothing from GetProperty, so each string must be kept in step with its property name.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection

            Dim result As New PropertyInfoCollection
            With GetType(ShiftValidation)
                result.Add(.GetProperty("TransactionCount"))
                result.Add(.GetProperty("GrossSales"))
                result.Add(.GetProperty("NetSales"))
                result.Add(.GetProperty("Tax"))
                result.Add(.GetProperty("GiftCardSales"))
                result.Add(.GetProperty("Discount"))
            End With
            Return result
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class

    <Serializable()> _
    Public Class ShiftValidationList
        Inherits System.Collections.Generic.List(Of ShiftValidation)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Each row becomes one ShiftValidation with closeAfterRead False. Finally closes the
        ''' reader only when closeAfterRead is True and the reader is not already closed, and it
        ''' does so even if building a row throws.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read
                    MyBase.Add(New ShiftValidation(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' The new list holds the same record objects, typed as the base class.
        ''' </summary>
        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
        End Function

        ''' <summary>
        ''' The reader is built over this list with the property set from ReaderPropertyInformation.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of ShiftValidation)
            Return New MxBusinessObjectDataReader(Of ShiftValidation)(Me, ShiftValidation.ReaderPropertyInformation)
        End Function

    End Class

End Namespace

' Holds one ranked reward-card entry (rank, card number, customer contact details, join date,
' reloaded and redeemed amounts) as an EntityBase, plus a list type that loads many of them. An
' instance is filled by the typed constructor, a DataRow, an already positioned IDataReader or an
' IDictionary; all of these write the fields directly and raise no change events. A setter raises
' OnPropertyChanged only when the value really differs, and it drops the cached Items dictionary
' so that the next read of Items rebuilds it. The list constructors call the per-row constructors
' once for each row of a reader or table. CreateReader hands the list back out together with the
' property set from PropertyInformation.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data

Namespace WelmeraMy
    <Serializable()> _
    Public Class TopRewardCard
        Inherits EntityBase

#Region "Fields"
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _rank As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _cardNumber As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _customerName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _customerEmail As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _customerCell As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _dateJoined As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _reloadedAmount As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _redeemedAmount As Decimal
        ''' <summary>
        ''' Cache of the field values keyed by property name. Nothing means stale, and every setter
        ''' that changes a value resets it so Items rebuilds.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
#End Region

#Region "Properties"
        Public Overridable Property Rank() As Int64
            Get
                Return _rank
            End Get
            Set(ByVal value As Int64)
                ' Int64 equality is exact, so assigning the current rank (5 over 5) raises no
                ' event and keeps the cached Items.
                If Not _rank.Equals(value) Then
                    _rank = value
                    _items = Nothing
                    OnPropertyChanged("Rank")
                End If
            End Set
        End Property
        Public Overridable Property CardNumber() As String
            Get
                Return _cardNumber
            End Get
            Set(ByVal value As String)
                ' The three tests cover Nothing to text, text to different text, and text to
                ' Nothing; both Nothing or equal text skips the event. The first clause
                ' short-circuits, so _cardNumber.Equals never runs while the field is Nothing.
                ' String.Equals is ordinal and case-sensitive, so "ab12" replaced by "AB12" counts
                ' as a change.
                If (_cardNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _cardNumber.Equals(value)) OrElse (value Is Nothing AndAlso _cardNumber IsNot Nothing) Then
                    _cardNumber = value
                    ' A handler that reads Items during this event gets the new value,
                    ' because the cache is cleared first.
                    _items = Nothing
                    OnPropertyChanged("CardNumber")
                End If
            End Set
        End Property
        Public Overridable Property CustomerName() As String
            Get
                Return _customerName
            End Get
            Set(ByVal value As String)
                ' Uses the same null-aware test as CardNumber. Nothing and String.Empty count as
                ' different, so setting String.Empty over Nothing raises the event.
                If (_customerName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerName.Equals(value)) OrElse (value Is Nothing AndAlso _customerName IsNot Nothing) Then
                    _customerName = value
                    _items = Nothing
                    OnPropertyChanged("CustomerName")
                End If
            End Set
        End Property
        Public Overridable Property CustomerEmail() As String
            Get
                Return _customerEmail
            End Get
            Set(ByVal value As String)
                If (_customerEmail Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerEmail.Equals(value)) OrElse (value Is Nothing AndAlso _customerEmail IsNot Nothing) Then
                    _customerEmail = value
                    _items = Nothing
                    OnPropertyChanged("CustomerEmail")
                End If
            End Set
        End Property
        Public Overridable Property CustomerCell() As String
            Get
                Return _customerCell
            End Get
            Set(ByVal value As String)
                If (_customerCell Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerCell.Equals(value)) OrElse (value Is Nothing AndAlso _customerCell IsNot Nothing) Then
                    _customerCell = value
                    _items = Nothing
                    OnPropertyChanged("CustomerCell")
                End If
            End Set
        End Property
        Public Overridable Property DateJoined() As DateTime
            Get
                Return _dateJoined
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks only, so a value with the same ticks but a
                ' different Kind is treated as unchanged and the stored Kind stays.
                If Not _dateJoined.Equals(value) Then
                    _dateJoined = value
                    _items = Nothing
                    OnPropertyChanged("DateJoined")
                End If
            End Set
        End Property
        Public Overridable Property ReloadedAmount() As Decimal
            Get
                Return _reloadedAmount
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value, not scale. Setting 10.50 over a stored
                ' 10.5 raises no event and keeps 10.5.
                If Not _reloadedAmount.Equals(value) Then
                    _reloadedAmount = value
                    _items = Nothing
                    OnPropertyChanged("ReloadedAmount")
                End If
            End Set
        End Property
        Public Overridable Property RedeemedAmount() As Decimal
            Get
                Return _redeemedAmount
            End Get
            Set(ByVal value As Decimal)
                If Not _redeemedAmount.Equals(value) Then
                    _redeemedAmount = value
                    _items = Nothing
                    OnPropertyChanged("RedeemedAmount")
                End If
            End Set
        End Property
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Leaves every field at its type default (0, Nothing, default DateTime, 0D), not at the
        ''' MinValue sentinels that Empty uses, so a new blank card does not carry Empty's values.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Writes the fields directly, so no PropertyChanged is raised and Items is built from
        ''' these values on its first read.
        ''' </summary>
        Public Sub New(ByVal rank As Int64, _
            ByVal cardNumber As String, _
            ByVal customerName As String, _
            ByVal customerEmail As String, _
            ByVal customerCell As String, _
            ByVal dateJoined As DateTime, _
            ByVal reloadedAmount As Decimal, _
            ByVal redeemedAmount As Decimal)
            _rank = rank
            _cardNumber = cardNumber
            _customerName = customerName
            _customerEmail = customerEmail
            _customerCell = customerCell
            _dateJoined = dateJoined
            _reloadedAmount = reloadedAmount
            _redeemedAmount = redeemedAmount
        End Sub
        Public Sub New(ByVal row As DataRow)
            ' The last argument of each call is the fallback passed to DataHelper. Here text falls
            ' back to Nothing, the numbers to MinValue and the date to MxConstants.DATETIME_NULL.
            _rank = DataHelper.TryGetValueFromRow(Of Int64)(row, "Rank", Int64.MinValue)
            _cardNumber = DataHelper.TryGetValueFromRow(Of String)(row, "CardNumber", Nothing)
            _customerName = DataHelper.TryGetValueFromRow(Of String)(row, "CustomerName", Nothing)
            _customerEmail = DataHelper.TryGetValueFromRow(Of String)(row, "CustomerEmail", Nothing)
            _customerCell = DataHelper.TryGetValueFromRow(Of String)(row, "CustomerCell", Nothing)
            _dateJoined = DataHelper.TryGetValueFromRow(Of DateTime)(row, "DateJoined", MxConstants.DATETIME_NULL)
            _reloadedAmount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ReloadedAmount", Decimal.MinValue)
            _redeemedAmount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "RedeemedAmount", Decimal.MinValue)
        End Sub
        Public Sub New(ByVal reader As IDataReader)
            ' Reads only the reader's current row and then closes the reader, so the caller must
            ' already have called Read. Use the two-argument form when more rows follow.
            Me.New(reader, True)
        End Sub
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Takes values from the row the reader is positioned on; this constructor never calls
            ' Read itself.
            _rank = DataHelper.TryGetValueFromReader(Of Int64)(reader, "Rank", Int64.MinValue)
            _cardNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "CardNumber", Nothing)
            _customerName = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerName", Nothing)
            _customerEmail = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerEmail", Nothing)
            _customerCell = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerCell", Nothing)
            _dateJoined = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DateJoined", MxConstants.DATETIME_NULL)
            _reloadedAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ReloadedAmount", Decimal.MinValue)
            _redeemedAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "RedeemedAmount", Decimal.MinValue)
            ' The close runs only after all eight fields are read. If a read throws, the reader
            ' stays open for the caller.
            If (closeAfterRead) Then reader.Close()
        End Sub
        Public Sub New(ByVal dictionary As IDictionary)
            _rank = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Rank", Int64.MinValue)
            ' Unlike the row and reader constructors, missing text here falls back to
            ' String.Empty, which matches Empty rather than Nothing.
            _cardNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CardNumber", String.Empty)
            _customerName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerName", String.Empty)
            _customerEmail = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerEmail", String.Empty)
            _customerCell = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerCell", String.Empty)
            _dateJoined = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "DateJoined", MxConstants.DATETIME_NULL)
            _reloadedAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ReloadedAmount", Decimal.MinValue)
            _redeemedAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "RedeemedAmount", Decimal.MinValue)
        End Sub
#End Region

#Region "Items"
        ''' <summary>
        ''' XmlIgnore keeps this derived cache out of XML serialization; it holds nothing that the
        ''' properties don't already expose.
        ''' </summary>
        <Xml.Serialization.XmlIgnoreAttribute()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of System.String, Object)
            Get
                ' Built lazily on first read. The same dictionary is returned until a setter
                ' changes a value, so a caller holding a reference keeps the old snapshot after
                ' that change. Value-type fields are stored as boxed copies, so editing the
                ' dictionary does not change the entity.
                If (_items Is Nothing) Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("Rank", _rank)
                    _items.Add("CardNumber", _cardNumber)
                    _items.Add("CustomerName", _customerName)
                    _items.Add("CustomerEmail", _customerEmail)
                    _items.Add("CustomerCell", _customerCell)
                    _items.Add("DateJoined", _dateJoined)
                    _items.Add("ReloadedAmount", _reloadedAmount)
                    _items.Add("RedeemedAmount", _redeemedAmount)
                End If
                Return _items
            End Get
        End Property
#End Region

#Region "Null Instance"
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As TopRewardCard
        Public Shared ReadOnly Property Empty() As TopRewardCard
            Get
                ' Created once, on first access, and then shared by every caller. Setting a
                ' property on the returned instance changes it for all of them.
                If (_empty Is Nothing) Then
                    Dim emptyInstance As New TopRewardCard()
                    With emptyInstance
                        ' Because these assignments go through the setters, each differing value
                        ' raises PropertyChanged on the new instance and clears its Items cache.
                        .Rank = Int64.MinValue
                        .CardNumber = String.Empty
                        .CustomerName = String.Empty
                        .CustomerEmail = String.Empty
                        .CustomerCell = String.Empty
                        .DateJoined = MxConstants.DATETIME_NULL
                        .ReloadedAmount = Decimal.MinValue
                        .RedeemedAmount = Decimal.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
#End Region

#Region "PropertInfo"
        ''' <summary>
        ''' Builds a new collection by reflection on each call, in the same order as Items.
        ''' GetProperty returns Nothing for a name it cannot find, so these strings must track the
        ''' property names.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim props As New PropertyInfoCollection()
            Dim type As Type = GetType(TopRewardCard)
            props.Add(type.GetProperty("Rank"))
            props.Add(type.GetProperty("CardNumber"))
            props.Add(type.GetProperty("CustomerName"))
            props.Add(type.GetProperty("CustomerEmail"))
            props.Add(type.GetProperty("CustomerCell"))
            props.Add(type.GetProperty("DateJoined"))
            props.Add(type.GetProperty("ReloadedAmount"))
            props.Add(type.GetProperty("RedeemedAmount"))
            Return props
        End Function
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Delegates without change, so the reader set and the general set are the same
            ' properties in the same order.
            Return PropertyInformation()
        End Function

#End Region

    End Class

    <Serializable()> _
    Public Class TopRewardCardList
        Inherits List(Of TopRewardCard)

        Public Sub New()
        End Sub
        Public Sub New(ByVal collection As IEnumerable(Of TopRewardCard))
            MyBase.New(collection)
        End Sub
        Public Sub New(ByVal reader As IDataReader)
            ' This form closes the reader once all rows are read or loading fails.
            Me.New(reader, True)
        End Sub
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Each row is built with closeAfterRead False so the per-row constructor leaves the
            ' reader open for the next Read.
            Try
                While (reader.Read())
                    MyBase.Add(New TopRewardCard(reader, False))
                End While
            Finally
                ' Finally runs on success and on exception. The IsClosed check skips a reader that
                ' is already closed, and closeAfterRead False leaves closing to the caller.
                If (reader.IsClosed = False) Then
                    If (closeAfterRead) Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub
        Public Sub New(ByVal table As DataTable)
            ' Creates one TopRewardCard per row in table order; an empty table gives an empty
            ' list.
            For Each row As DataRow In table.Rows
                MyBase.Add(New TopRewardCard(row))
            Next
        End Sub
        Public Function ToBaseList() As List(Of EntityBase)
            ' Copies the current elements into a new List(Of EntityBase). Later Add or Remove on
            ' either list does not affect the other, though both hold the same card objects.
            Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(MyBase.ToArray)
        End Function
        Public Function CreateReader() As MxBusinessObjectDataReader(Of TopRewardCard)
            ' Hands this list and the ReaderPropertyInformation set to the new reader, so any
            ' change to that function changes the property set the reader receives.
            Return New MxBusinessObjectDataReader(Of TopRewardCard)(Me, TopRewardCard.ReaderPropertyInformation)
        End Function
    End Class
End Namespace

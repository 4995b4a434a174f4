' Holds one closing-count record: three text fields (cashier, manager, float number), a timestamp
' and eleven Decimal amounts. An instance is filled in one of three ways: from explicit arguments,
' from the row an IDataReader is currently on, or from an IDictionary keyed by property name. Each
' property setter stores a new value only when it differs from the old one, drops the cached Items
' dictionary and raises a change notification. Items rebuilds that name-to-value dictionary lazily
' from the fields, and Empty supplies one shared placeholder instance. PropertyInformation lists
' the same fifteen properties in the same order for reflection-based readers.
Imports RENVATEC.Utilities

Imports Brinofen.Common.Data

Namespace CashManagement.Reporting
''' <summary>
''' Serializable covers every instance field here, the _items cache included, since none is marked
''' NonSerialized; the Shared _empty is not part of any instance's data.
''' </summary>
<System.Serializable()> _
Public Class ClosingCount
    Inherits Brinofen.Common.Domain.EntityBase

#Region "Instance Variables"
    'properties
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _cashier As String
    ''' <summary>
    ''' Every backing field is hidden from the debugger's variable windows by
    ''' DebuggerBrowsableState.Never, so inspect values through the properties. Decimal.MinValue is
    ''' the fallback every constructor and Empty use for an absent amount, since a Decimal can't
    ''' hold Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _cashOverShort As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _counted As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _startingFloat As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _cards As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _luncheonVouchers As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _chickenCheques As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _paidOut As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _totalTendered As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _registerSales As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _deposit As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _closingFloat As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _floatNumber As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _manager As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _timeStamp As System.DateTime
    ''' <summary>
    ''' Shared cache behind Empty; created on first access and then returned by every later call.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As ClosingCount

    ''' <summary>
    ''' Caches the dictionary built by Items. Every setter resets it to Nothing so the next Items
    ''' read rebuilds it from the current fields; it starts as Nothing on every constructor path.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its language default: Nothing for the strings, zero for the amounts
    ''' and DateTime's default for the timestamp. This differs from Empty, whose amounts are
    ''' Decimal.MinValue and whose strings are String.Empty.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly rather than through the properties, so no change notification is
    ''' raised and the setters' equality checks are skipped; _items is still Nothing, so the first
    ''' Items read builds from these values.
    ''' </summary>
    Public Sub New(ByVal cashier As String, ByVal cashOverShort As Decimal, ByVal counted As Decimal, ByVal startingFloat As Decimal, ByVal cards As Decimal, ByVal luncheonVouchers As Decimal, ByVal chickenCheques As Decimal, ByVal paidOut As Decimal, ByVal totalTendered As Decimal, ByVal registerSales As Decimal, ByVal deposit As Decimal, ByVal closingFloat As Decimal, ByVal floatNumber As String, ByVal manager As String, ByVal timeStamp As System.DateTime)
        _cashier = cashier
        _cashOverShort = cashOverShort
        _counted = counted
        _startingFloat = startingFloat
        _cards = cards
        _luncheonVouchers = luncheonVouchers
        _chickenCheques = chickenCheques
        _paidOut = paidOut
        _totalTendered = totalTendered
        _registerSales = registerSales
        _deposit = deposit
        _closingFloat = closingFloat
        _floatNumber = floatNumber
        _manager = manager
        _timeStamp = timeStamp
    End Sub
    ''' <summary>
    ''' Delegates with closeAfterRead True, so the reader is closed as soon as this one record has
    ''' been read and can't be used for further rows.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on; Read is never called here, so the caller must
    ''' have advanced the reader first. Each column is fetched by name through DataHelper with a
    ''' fallback: Nothing for the three strings, Decimal.MinValue for the amounts and DATETIME_NULL
    ''' for the timestamp. ClosingCountList passes False so one reader can be walked across many
    ''' rows.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Me._cashier = DataHelper.TryGetValueFromReader(Of String)(reader, "Cashier", DirectCast(Nothing, String))
        Me._cashOverShort = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CashOverShort", Decimal.MinValue)
        Me._counted = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Counted", Decimal.MinValue)
        Me._startingFloat = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "StartingFloat", Decimal.MinValue)
        Me._cards = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Cards", Decimal.MinValue)
        Me._luncheonVouchers = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "LuncheonVouchers", Decimal.MinValue)
        Me._chickenCheques = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ChickenCheques", Decimal.MinValue)
        Me._paidOut = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PaidOut", Decimal.MinValue)
        Me._totalTendered = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalTendered", Decimal.MinValue)
        Me._registerSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "RegisterSales", Decimal.MinValue)
        Me._deposit = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Deposit", Decimal.MinValue)
        Me._closingFloat = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ClosingFloat", Decimal.MinValue)
        Me._floatNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "FloatNumber", DirectCast(Nothing, String))
        Me._manager = DataHelper.TryGetValueFromReader(Of String)(reader, "Manager", DirectCast(Nothing, String))
        Me._timeStamp = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TimeStamp", MxConstants.DATETIME_NULL)
        ' With closeAfterRead False the reader stays open and the caller remains responsible for
        ' closing it.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same fifteen keys as the reader constructor, but the string fallbacks are
    ''' String.Empty instead of Nothing. So when DataHelper falls back, Cashier is "" for a
    ''' dictionary-built object but Nothing for a reader-built one.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        Me._cashier = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Cashier", String.Empty)
        Me._cashOverShort = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashOverShort", Decimal.MinValue)
        Me._counted = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Counted", Decimal.MinValue)
        Me._startingFloat = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StartingFloat", Decimal.MinValue)
        Me._cards = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Cards", Decimal.MinValue)
        Me._luncheonVouchers = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LuncheonVouchers", Decimal.MinValue)
        Me._chickenCheques = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ChickenCheques", Decimal.MinValue)
        Me._paidOut = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PaidOut", Decimal.MinValue)
        Me._totalTendered = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalTendered", Decimal.MinValue)
        Me._registerSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "RegisterSales", Decimal.MinValue)
        Me._deposit = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Deposit", Decimal.MinValue)
        Me._closingFloat = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ClosingFloat", Decimal.MinValue)
        Me._floatNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FloatNumber", String.Empty)
        Me._manager = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Manager", String.Empty)
        Me._timeStamp = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TimeStamp", MxConstants.DATETIME_NULL)
    End Sub
#End Region

#Region "Properties"
    Public Overridable Property Cashier() As String
        Get
            Return _cashier
        End Get
        Set(ByVal value As String)
            ' The three OrElse clauses cover Nothing to text, text to different text, and text to
            ' Nothing. The order matters: the middle clause calls Equals on the old value, and it
            ' is reached with value set only after the first clause has ruled out an old value of
            ' Nothing. String.Equals is ordinal and case-sensitive, so "Ann" to "ann" counts as a
            ' change.
            If (Me._cashier Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._cashier.Equals(value)) OrElse (value Is Nothing AndAlso Me._cashier IsNot Nothing) Then
                Me._cashier = value
                ' Clearing the cache makes the next Items read rebuild the dictionary, so it never
                ' shows a stale Cashier.
                Me._items = Nothing
                ' Raised after both the field and the cache are updated, so a handler that reads
                ' Cashier or Items sees the new value.
                Me.OnPropertyChanged("Cashier")
            End If
        End Set
    End Property

    Public Overridable Property CashOverShort() As Decimal
        Get
            Return _cashOverShort
        End Get
        Set(ByVal value As Decimal)
            ' CObj boxes the Decimal, and a boxed value is never Nothing, so the first and third
            ' clauses are always False and the test reduces to Not _cashOverShort.Equals(value).
            ' Decimal.Equals compares numeric value, so setting 1.00 when 1.0 is stored changes
            ' nothing and keeps the stored 1.0.
            If (CObj(Me._cashOverShort) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._cashOverShort.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._cashOverShort) IsNot Nothing) Then
                Me._cashOverShort = value
                Me._items = Nothing
                Me.OnPropertyChanged("CashOverShort")
            End If
        End Set
    End Property

    Public Overridable Property Counted() As Decimal
        Get
            Return _counted
        End Get
        Set(ByVal value As Decimal)
            ' Same boxed comparison as CashOverShort. For example, with 50 stored, assigning 50.00
            ' leaves the field, the cache and the listeners untouched, while 50.01 updates all
            ' three.
            If (CObj(Me._counted) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._counted.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._counted) IsNot Nothing) Then
                Me._counted = value
                Me._items = Nothing
                Me.OnPropertyChanged("Counted")
            End If
        End Set
    End Property

    Public Overridable Property StartingFloat() As Decimal
        Get
            Return _startingFloat
        End Get
        Set(ByVal value As Decimal)
            If (CObj(Me._startingFloat) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._startingFloat.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._startingFloat) IsNot Nothing) Then
                Me._startingFloat = value
                Me._items = Nothing
                Me.OnPropertyChanged("StartingFloat")
            End If
        End Set
    End Property

    Public Overridable Property Cards() As Decimal
        Get
            Return _cards
        End Get
        Set(ByVal value As Decimal)
            If (CObj(Me._cards) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._cards.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._cards) IsNot Nothing) Then
                Me._cards = value
                Me._items = Nothing
                Me.OnPropertyChanged("Cards")
            End If
        End Set
    End Property

    Public Overridable Property LuncheonVouchers() As Decimal
        Get
            Return _luncheonVouchers
        End Get
        Set(ByVal value As Decimal)
            If (CObj(Me._luncheonVouchers) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._luncheonVouchers.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._luncheonVouchers) IsNot Nothing) Then
                Me._luncheonVouchers = value
                Me._items = Nothing
                Me.OnPropertyChanged("LuncheonVouchers")
            End If
        End Set
    End Property

    Public Overridable Property ChickenCheques() As Decimal
        Get
            Return _chickenCheques
        End Get
        Set(ByVal value As Decimal)
            If (CObj(Me._chickenCheques) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._chickenCheques.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._chickenCheques) IsNot Nothing) Then
                Me._chickenCheques = value
                Me._items = Nothing
                Me.OnPropertyChanged("ChickenCheques")
            End If
        End Set
    End Property

    Public Overridable Property PaidOut() As Decimal
        Get
            Return _paidOut
        End Get
        Set(ByVal value As Decimal)
            If (CObj(Me._paidOut) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._paidOut.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._paidOut) IsNot Nothing) Then
                Me._paidOut = value
                Me._items = Nothing
                Me.OnPropertyChanged("PaidOut")
            End If
        End Set
    End Property

    Public Overridable Property TotalTendered() As Decimal
        Get
            Return _totalTendered
        End Get
        Set(ByVal value As Decimal)
            If (CObj(Me._totalTendered) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._totalTendered.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._totalTendered) IsNot Nothing) Then
                Me._totalTendered = value
                Me._items = Nothing
                Me.OnPropertyChanged("TotalTendered")
            End If
        End Set
    End Property

    Public Overridable Property RegisterSales() As Decimal
        Get
            Return _registerSales
        End Get
        Set(ByVal value As Decimal)
            If (CObj(Me._registerSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._registerSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._registerSales) IsNot Nothing) Then
                Me._registerSales = value
                Me._items = Nothing
                Me.OnPropertyChanged("RegisterSales")
            End If
        End Set
    End Property

    Public Overridable Property Deposit() As Decimal
        Get
            Return _deposit
        End Get
        Set(ByVal value As Decimal)
            If (CObj(Me._deposit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._deposit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._deposit) IsNot Nothing) Then
                Me._deposit = value
                Me._items = Nothing
                Me.OnPropertyChanged("Deposit")
            End If
        End Set
    End Property

    Public Overridable Property ClosingFloat() As Decimal
        Get
            Return _closingFloat
        End Get
        Set(ByVal value As Decimal)
            If (CObj(Me._closingFloat) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._closingFloat.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._closingFloat) IsNot Nothing) Then
                Me._closingFloat = value
                Me._items = Nothing
                Me.OnPropertyChanged("ClosingFloat")
            End If
        End Set
    End Property

    Public Overridable Property FloatNumber() As String
        Get
            Return _floatNumber
        End Get
        Set(ByVal value As String)
            ' Same ordering rule as Cashier. Because the comparison is ordinal, a float number
            ' differing only in case or a trailing space still clears the cache and raises a
            ' notification.
            If (Me._floatNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._floatNumber.Equals(value)) OrElse (value Is Nothing AndAlso Me._floatNumber IsNot Nothing) Then
                Me._floatNumber = value
                Me._items = Nothing
                Me.OnPropertyChanged("FloatNumber")
            End If
        End Set
    End Property

    Public Overridable Property Manager() As String
        Get
            Return _manager
        End Get
        Set(ByVal value As String)
            If (Me._manager Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._manager.Equals(value)) OrElse (value Is Nothing AndAlso Me._manager IsNot Nothing) Then
                Me._manager = value
                Me._items = Nothing
                Me.OnPropertyChanged("Manager")
            End If
        End Set
    End Property

    Public Overridable Property TimeStamp() As System.DateTime
        Get
            Return _timeStamp
        End Get
        Set(ByVal value As System.DateTime)
            ' Boxing means only DateTime.Equals decides here. It compares ticks and ignores Kind,
            ' so a value that differs only in Kind is treated as unchanged and the old one is
            ' kept.
            If (CObj(Me._timeStamp) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not Me._timeStamp.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._timeStamp) IsNot Nothing) Then
                Me._timeStamp = value
                Me._items = Nothing
                Me.OnPropertyChanged("TimeStamp")
            End If
        End Set
    End Property

#End Region

#Region "Items Collection"
    ''' <summary>
    ''' Overrides the base class's Items and is skipped by XmlSerializer because of XmlIgnore.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built only when the cache is empty, that is on the first read or after a setter has
            ' cleared it. Keys are the property names and values are the field values at build
            ' time. Editing the returned dictionary doesn't change any property, and the next
            ' setter call discards such edits by dropping the cache.
            If Me._items Is Nothing Then
                Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
                Me._items.Add("Cashier", Me._cashier)

                Me._items.Add("CashOverShort", Me._cashOverShort)

                Me._items.Add("Counted", Me._counted)

                Me._items.Add("StartingFloat", Me._startingFloat)

                Me._items.Add("Cards", Me._cards)

                Me._items.Add("LuncheonVouchers", Me._luncheonVouchers)

                Me._items.Add("ChickenCheques", Me._chickenCheques)

                Me._items.Add("PaidOut", Me._paidOut)

                Me._items.Add("TotalTendered", Me._totalTendered)

                Me._items.Add("RegisterSales", Me._registerSales)

                Me._items.Add("Deposit", Me._deposit)

                Me._items.Add("ClosingFloat", Me._closingFloat)

                Me._items.Add("FloatNumber", Me._floatNumber)

                Me._items.Add("Manager", Me._manager)

                Me._items.Add("TimeStamp", Me._timeStamp)

            End If
            ' Returns the cached object itself, so all callers between two property changes share
            ' one dictionary instance.
            Return Me._items
        End Get
    End Property

#End Region

#Region "Empty"
    Public Shared ReadOnly Property Empty() As ClosingCount
        Get
            ' Builds the placeholder once; later calls return that same object, so assigning to
            ' its properties changes Empty for every caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New ClosingCount()
                With emptyInstance

                    ' Set through the properties rather than the fields. A new instance holds
                    ' Nothing and zero, so each assignment here differs from the current value and
                    ' raises its notification; for example, Cashier goes from Nothing to "" and
                    ' CashOverShort from 0 to Decimal.MinValue.
                    .Cashier = String.Empty

                    ' Decimal.MinValue matches the fallback both data-reading constructors use, so
                    ' an Empty amount equals an amount that fell back during reading.
                    .CashOverShort = Decimal.MinValue

                    .Counted = Decimal.MinValue

                    .StartingFloat = Decimal.MinValue

                    .Cards = Decimal.MinValue

                    .LuncheonVouchers = Decimal.MinValue

                    .ChickenCheques = Decimal.MinValue

                    .PaidOut = Decimal.MinValue

                    .TotalTendered = Decimal.MinValue

                    .RegisterSales = Decimal.MinValue

                    .Deposit = Decimal.MinValue

                    .ClosingFloat = Decimal.MinValue

                    .FloatNumber = String.Empty

                    .Manager = String.Empty

                    ' Same DATETIME_NULL fallback the reader and dictionary constructors use for
                    ' TimeStamp.
                    .TimeStamp = MxConstants.DATETIME_NULL

                End With
                ' Published to the shared field only after every property is set, so on this
                ' thread Empty is never seen half-filled.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "Property Information"
    ''' <summary>
    ''' Builds a new collection on every call, in the same order as the fields and the Items keys.
    ''' GetProperty looks each name up by string and returns Nothing when no public property
    ''' matches, so these strings must be renamed together with the properties.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfoCollection As PropertyInfoCollection = New PropertyInfoCollection
        Dim entityType As Type = GetType(ClosingCount)
        propertyInfoCollection.Add(entityType.GetProperty("Cashier"))
        propertyInfoCollection.Add(entityType.GetProperty("CashOverShort"))
        propertyInfoCollection.Add(entityType.GetProperty("Counted"))
        propertyInfoCollection.Add(entityType.GetProperty("StartingFloat"))
        propertyInfoCollection.Add(entityType.GetProperty("Cards"))
        propertyInfoCollection.Add(entityType.GetProperty("LuncheonVouchers"))
        propertyInfoCollection.Add(entityType.GetProperty("ChickenCheques"))
        propertyInfoCollection.Add(entityType.GetProperty("PaidOut"))
        propertyInfoCollection.Add(entityType.GetProperty("TotalTendered"))
        propertyInfoCollection.Add(entityType.GetProperty("RegisterSales"))
        propertyInfoCollection.Add(entityType.GetProperty("Deposit"))
        propertyInfoCollection.Add(entityType.GetProperty("ClosingFloat"))
        propertyInfoCollection.Add(entityType.GetProperty("FloatNumber"))
        propertyInfoCollection.Add(entityType.GetProperty("Manager"))
        propertyInfoCollection.Add(entityType.GetProperty("TimeStamp"))
        Return propertyInfoCollection
    End Function

    ''' <summary>
    ''' ClosingCountList.CreateReader passes this collection to MxBusinessObjectDataReader as the
    ''' property list for its rows.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return ClosingCount.PropertyInformation
    End Function
#End Region

End Class
End Namespace

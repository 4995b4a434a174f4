' Holds one weekly stock and sales summary for an entity: stock movement figures as Double and the
' two money figures, sales cost and sales excluding GST, as Decimal. An instance is built empty,
' from explicit values, or by reading ten named fields from a DataRow, an IDataReader or an
' IDictionary through DataHelper, with 0 passed as each default. A setter that changes a value
' clears the cached Items dictionary and raises OnPropertyChanged, so Items is rebuilt from the
' current fields on its next read. A shared Empty instance and a fixed-order list of the ten
' properties serve code that handles these records generically.
Option Strict On

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Sales.Reporting
    <Serializable()> _
    Public Class WeeklyOpsSummaryGP
        Inherits EntityBase

#Region " Class Member Declarations "
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Long = 0
        ''' <summary>
        ''' The stock movement fields are Double and the last two money fields are Decimal, which is
        ''' why the setters below compare them in different ways.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _openingStock As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _purchases As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transferIn As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transferOut As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _closingStock As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _waste As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _internalUse As Double = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesCost As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesExclGST As Decimal = 0
        ''' <summary>
        ''' Lazily built cache behind Items: Nothing means it must be rebuilt, and every setter that
        ''' changes a value resets it to Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
#End Region

#Region " Construction "
        ''' <summary>
        ''' Leaves every field at 0 and the cache empty; Empty builds its shared instance through
        ''' this constructor.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Assigns the fields directly rather than through the properties, so no change
        ''' notification is raised and Items is first built on its first read.
        ''' </summary>
        Public Sub New(ByVal entityID As Long, ByVal openingStock As Double, ByVal purchases As Double, ByVal transferIn As Double, ByVal transferOut As Double, ByVal closingStock As Double, ByVal waste As Double, ByVal internalUse As Double, ByVal salesCost As Decimal, ByVal salesExclGST As Decimal)
            _entityID = entityID
            _openingStock = openingStock
            _purchases = purchases
            _transferIn = transferIn
            _transferOut = transferOut
            _closingStock = closingStock
            _waste = waste
            _internalUse = internalUse
            _salesCost = salesCost
            _salesExclGST = salesExclGST
        End Sub
        ''' <summary>
        ''' Each column name passed here is the same string used as a key in Items, so renaming a
        ''' column means changing both places; the fields are set directly without notifications.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _entityID = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityID", 0)
            _openingStock = DataHelper.TryGetValueFromRow(Of Double)(row, "OpeningStock", 0)
            _purchases = DataHelper.TryGetValueFromRow(Of Double)(row, "Purchases", 0)
            _transferIn = DataHelper.TryGetValueFromRow(Of Double)(row, "TransferIn", 0)
            _transferOut = DataHelper.TryGetValueFromRow(Of Double)(row, "TransferOut", 0)
            _closingStock = DataHelper.TryGetValueFromRow(Of Double)(row, "ClosingStock", 0)
            _waste = DataHelper.TryGetValueFromRow(Of Double)(row, "Waste", 0)
            _internalUse = DataHelper.TryGetValueFromRow(Of Double)(row, "InternalUse", 0)
            _salesCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesCost", 0)
            _salesExclGST = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesExclGST", 0)
        End Sub
        ''' <summary>
        ''' Passes True for closeAfterRead, so the reader is closed after this one record; a caller
        ''' looping over many rows needs the two-argument overload with False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub
        ''' <summary>
        ''' Reads only the record the reader is already on, because Read is never called here; the
        ''' caller must position the reader on a row first.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", 0)
            _openingStock = DataHelper.TryGetValueFromReader(Of Double)(reader, "OpeningStock", 0)
            _purchases = DataHelper.TryGetValueFromReader(Of Double)(reader, "Purchases", 0)
            _transferIn = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransferIn", 0)
            _transferOut = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransferOut", 0)
            _closingStock = DataHelper.TryGetValueFromReader(Of Double)(reader, "ClosingStock", 0)
            _waste = DataHelper.TryGetValueFromReader(Of Double)(reader, "Waste", 0)
            _internalUse = DataHelper.TryGetValueFromReader(Of Double)(reader, "InternalUse", 0)
            _salesCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesCost", 0)
            _salesExclGST = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesExclGST", 0)
            ' After this close the reader gives no more rows; when False is passed the caller
            ' keeps ownership and must close it.
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub
        ''' <summary>
        ''' Looks up the same ten keys that Items produces, so a dictionary taken from Items can be
        ''' passed back in to rebuild an equal record.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", 0)
            _openingStock = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OpeningStock", 0)
            _purchases = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Purchases", 0)
            _transferIn = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferIn", 0)
            _transferOut = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferOut", 0)
            _closingStock = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ClosingStock", 0)
            _waste = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Waste", 0)
            _internalUse = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "InternalUse", 0)
            _salesCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesCost", 0)
            _salesExclGST = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesExclGST", 0)
        End Sub
#End Region

#Region " Strongly Typed Properties "
        Public Overridable Property EntityID() As Long
            Get
                Return Me._entityID
            End Get
            Set(ByVal value As Long)
                ' Only a real change clears the cache and notifies; assigning the current value
                ' does nothing.
                If Me._entityID <> value Then
                    Me._entityID = value
                    Me._items = Nothing
                    ' Raised after the field and cache are updated, so handlers that read Items
                    ' get a rebuilt dictionary with the new value.
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property
        Public Overridable Property OpeningStock() As Double
            Get
                Return Me._openingStock
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN, so assigning NaN again is a no-op;
                ' with <> the comparison NaN <> NaN is True and would fire a notification on every
                ' assignment.
                If Not Me._openingStock.Equals(value) Then
                    Me._openingStock = value
                    Me._items = Nothing
                    OnPropertyChanged("OpeningStock")
                End If
            End Set
        End Property
        Public Overridable Property Purchases() As Double
            Get
                Return Me._purchases
            End Get
            Set(ByVal value As Double)
                If Not Me._purchases.Equals(value) Then
                    Me._purchases = value
                    Me._items = Nothing
                    OnPropertyChanged("Purchases")
                End If
            End Set
        End Property
        Public Overridable Property TransferIn() As Double
            Get
                Return Me._transferIn
            End Get
            Set(ByVal value As Double)
                If Not Me._transferIn.Equals(value) Then
                    Me._transferIn = value
                    Me._items = Nothing
                    OnPropertyChanged("TransferIn")
                End If
            End Set
        End Property
        Public Overridable Property TransferOut() As Double
            Get
                Return Me._transferOut
            End Get
            Set(ByVal value As Double)
                If Not Me._transferOut.Equals(value) Then
                    Me._transferOut = value
                    Me._items = Nothing
                    OnPropertyChanged("TransferOut")
                End If
            End Set
        End Property
        Public Overridable Property ClosingStock() As Double
            Get
                Return Me._closingStock
            End Get
            Set(ByVal value As Double)
                If Not Me._closingStock.Equals(value) Then
                    Me._closingStock = value
                    Me._items = Nothing
                    OnPropertyChanged("ClosingStock")
                End If
            End Set
        End Property
        Public Overridable Property Waste() As Double
            Get
                Return Me._waste
            End Get
            Set(ByVal value As Double)
                If Not Me._waste.Equals(value) Then
                    Me._waste = value
                    Me._items = Nothing
                    OnPropertyChanged("Waste")
                End If
            End Set
        End Property
        Public Overridable Property InternalUse() As Double
            Get
                Return Me._internalUse
            End Get
            Set(ByVal value As Double)
                If Not Me._internalUse.Equals(value) Then
                    Me._internalUse = value
                    Me._items = Nothing
                    OnPropertyChanged("InternalUse")
                End If
            End Set
        End Property
        Public Overridable Property SalesCost() As Decimal
            Get
                Return Me._salesCost
            End Get
            Set(ByVal value As Decimal)
                ' Decimal equality ignores trailing zeros, so if the field holds 1.0 then
                ' assigning 1.00 counts as no change, and the stored 1.0 and its scale are kept.
                If Me._salesCost <> value Then
                    Me._salesCost = value
                    Me._items = Nothing
                    OnPropertyChanged("SalesCost")
                End If
            End Set
        End Property
        Public Overridable Property SalesExclGST() As Decimal
            Get
                Return Me._salesExclGST
            End Get
            Set(ByVal value As Decimal)
                If Me._salesExclGST <> value Then
                    Me._salesExclGST = value
                    Me._items = Nothing
                    OnPropertyChanged("SalesExclGST")
                End If
            End Set
        End Property
#End Region

#Region " IDomainObject Members "
        ''' <summary>
        ''' Builds the dictionary once from the current field values, boxing each one, and then
        ''' returns that same instance until a setter clears it. A caller holding an earlier
        ''' dictionary keeps the old values after a change, and edits made to the returned
        ''' dictionary never reach the fields. XmlIgnore keeps this derived view out of XML
        ''' serialization.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                If (Me._items Is Nothing) Then
                    Me._items = New Dictionary(Of String, Object)()
                    Me._items.Add("EntityID", Me._entityID)
                    Me._items.Add("OpeningStock", Me._openingStock)
                    Me._items.Add("Purchases", Me._purchases)
                    Me._items.Add("TransferIn", Me._transferIn)
                    Me._items.Add("TransferOut", Me._transferOut)
                    Me._items.Add("ClosingStock", Me._closingStock)
                    Me._items.Add("Waste", Me._waste)
                    Me._items.Add("InternalUse", Me._internalUse)
                    Me._items.Add("SalesCost", Me._salesCost)
                    Me._items.Add("SalesExclGST", Me._salesExclGST)
                End If
                Return Me._items
            End Get
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As WeeklyOpsSummaryGP
        ''' <summary>
        ''' Shadows the base Empty so this type returns its own zeroed instance, created on first
        ''' use and then shared by every caller; the instance can still be changed through its
        ''' setters, and such a change is seen by all later users of Empty.
        ''' </summary>
        Public Shared Shadows ReadOnly Property Empty() As WeeklyOpsSummaryGP
            Get
                If (_empty Is Nothing) Then
                    Dim emptyInstance As New WeeklyOpsSummaryGP()
                    With emptyInstance
                        ' Each value here equals the 0 default of a new instance, so the setters
                        ' find no change, raise no notifications and leave the cache unbuilt.
                        .EntityID = 0
                        .OpeningStock = 0
                        .Purchases = 0
                        .TransferIn = 0
                        .TransferOut = 0
                        .ClosingStock = 0
                        .Waste = 0
                        .InternalUse = 0
                        .SalesCost = 0
                        .SalesExclGST = 0
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
#End Region

#Region " Reflection Information "
        ''' <summary>
        ''' Returns a new collection on every call, listing the properties in the same order as the
        ''' constructors and Items. GetProperty looks them up by name, so renaming a property
        ''' without changing its string here puts Nothing into the collection.
        ''' </summary>
        Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
            Dim properties As New PropertyInfoCollection()
            With GetType(WeeklyOpsSummaryGP)
                properties.Add(.GetProperty("EntityID"))
                properties.Add(.GetProperty("OpeningStock"))
                properties.Add(.GetProperty("Purchases"))
                properties.Add(.GetProperty("TransferIn"))
                properties.Add(.GetProperty("TransferOut"))
                properties.Add(.GetProperty("ClosingStock"))
                properties.Add(.GetProperty("Waste"))
                properties.Add(.GetProperty("InternalUse"))
                properties.Add(.GetProperty("SalesCost"))
                properties.Add(.GetProperty("SalesExclGST"))
            End With
            Return properties
        End Function
        ''' <summary>
        ''' Reader-based mapping uses exactly the same ten properties in the same order as
        ''' PropertyInformation, so the two lists cannot drift apart.
        ''' </summary>
        Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region

    End Class
End Namespace

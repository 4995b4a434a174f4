' Holds one display item row as an entity whose setters raise property-change notifications and
' clear a cached name/value map. An instance is filled from the current row of an IDataReader,
' from an IDictionary, from explicit constructor arguments or through its properties. Items builds
' the cached map from the fields on first read, and any setter that changes a value discards it.
' PropertyInformation lists the same eighteen properties in the same order as the constructor
' parameters. DLPSDisplayItemList reads every row of a reader into items and can hand the list
' back out as a reader over those properties.
Imports System.Data.SqlClient

Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities.Extensions

Namespace Inventory
    <Serializable()>
    Public Class DLPSDisplayItem
        Inherits EntityBase

#Region " Property Handling Section "

        ''' <summary>
        ''' Backing fields are hidden from the debugger so only the public properties show. The
        ''' nullable Id holds Nothing until a value is read or assigned.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _id As Long?
        ''' <summary>
        ''' Non-nullable numeric fields have no Nothing state, so the reader, dictionary and Empty
        ''' paths store the type's MinValue to mean "no value".
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityId As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _businessDate As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _productionItemId As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _alias As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _interval As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pieceCountBatchSize As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _batchValueText As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _panCountText As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _preAssemblyValue As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _displayColor As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _leadupSeconds As Int16
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _timeOnDisplay As Date?
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _timeOffDisplay As Date?
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _displayItemType As Int16
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemId As Long?
        ''' <summary>
        ''' Starts False, and the reader and dictionary constructors also fall back to False when no
        ''' value is supplied for Dirty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dirty As Boolean = False
        ''' <summary>
        ''' Shared cache behind the Empty property; built once per AppDomain and then reused.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DLPSDisplayItem
        ''' <summary>
        ''' Lazily built map returned by Items. Nothing means it must be rebuilt, and every setter
        ''' that actually changes a value resets it to Nothing.
        ''' </summary>
        Private _items As System.Collections.Generic.Dictionary(Of String, Object)

        Public Overridable Property Id() As Long?
            Get
                Return _id
            End Get
            Set(ByVal value As Long?)
                ' Nullable comparison. Nothing to a value is a change. A value compared with
                ' Value.Equals(value) against a boxed Nothing is also a change, so clearing Id
                ' works. Nothing to Nothing, or 5 to 5, raises nothing and keeps the cached Items.
                If (Not _id.HasValue AndAlso value.HasValue) OrElse (_id.HasValue AndAlso Not _id.Value.Equals(value)) Then
                    _id = value
                    _items = Nothing
                    OnPropertyChanged("Id")
                End If
            End Set
        End Property

        Public Overridable Property EntityId() As Long
            Get
                Return _entityId
            End Get
            Set(ByVal value As Long)
                ' CObj on a value type never yields Nothing, so this guard reduces to Not
                ' _entityId.Equals(value). Setting 7 when the field already holds 7 leaves the
                ' field, the cache and the notifications untouched. The same reduction holds for
                ' every non-nullable numeric, date and Boolean setter below.
                If (CObj(_entityId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityId) IsNot Nothing)) Then
                    _entityId = value
                    _items = Nothing
                    OnPropertyChanged("EntityId")
                End If
            End Set
        End Property

        Public Overridable Property BusinessDate() As DateTime
            Get
                Return _businessDate
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks only, so a value that differs from the current
                ' one only in Kind is not treated as a change.
                If (CObj(_businessDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _businessDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_businessDate) IsNot Nothing)) Then
                    _businessDate = value
                    _items = Nothing
                    OnPropertyChanged("BusinessDate")
                End If
            End Set
        End Property

        Public Overridable Property ProductionItemId() As Integer
            Get
                Return _productionItemId
            End Get
            Set(ByVal value As Integer)
                If (CObj(_productionItemId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _productionItemId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_productionItemId) IsNot Nothing)) Then
                    _productionItemId = value
                    _items = Nothing
                    OnPropertyChanged("ProductionItemId")
                End If
            End Set
        End Property

        Public Overridable Property [Alias]() As String
            Get
                Return _alias
            End Get
            Set(ByVal value As String)
                ' String.Equals here is ordinal and case-sensitive, so "abc" to "ABC" counts as a
                ' change. Nothing to String.Empty (or back) also counts as a change, because the
                ' null and non-null branches are checked separately.
                If (_alias Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _alias.Equals(value)) OrElse (value Is Nothing AndAlso _alias IsNot Nothing)) Then
                    _alias = value
                    _items = Nothing
                    OnPropertyChanged("Alias")
                End If
            End Set
        End Property

        Public Overridable Property Interval() As Double
            Get
                Return _interval
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so assigning
                ' either pair again raises no notification.
                If (CObj(_interval) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _interval.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_interval) IsNot Nothing)) Then
                    _interval = value
                    _items = Nothing
                    OnPropertyChanged("Interval")
                End If
            End Set
        End Property

        Public Overridable Property PieceCountBatchSize() As Double
            Get
                Return _pieceCountBatchSize
            End Get
            Set(ByVal value As Double)
                If (CObj(_pieceCountBatchSize) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _pieceCountBatchSize.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pieceCountBatchSize) IsNot Nothing)) Then
                    _pieceCountBatchSize = value
                    _items = Nothing
                    OnPropertyChanged("PieceCountBatchSize")
                End If
            End Set
        End Property

        Public Overridable Property BatchValueText() As String
            Get
                Return _batchValueText
            End Get
            Set(ByVal value As String)
                If (_batchValueText Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _batchValueText.Equals(value)) OrElse (value Is Nothing AndAlso _batchValueText IsNot Nothing)) Then
                    _batchValueText = value
                    _items = Nothing
                    OnPropertyChanged("BatchValueText")
                End If
            End Set
        End Property

        Public Overridable Property PanCountText() As String
            Get
                Return _panCountText
            End Get
            Set(ByVal value As String)
                If (_panCountText Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _panCountText.Equals(value)) OrElse (value Is Nothing AndAlso _panCountText IsNot Nothing)) Then
                    _panCountText = value
                    _items = Nothing
                    OnPropertyChanged("PanCountText")
                End If
            End Set
        End Property

        Public Overridable Property PreAssemblyValue() As String
            Get
                Return _preAssemblyValue
            End Get
            Set(ByVal value As String)
                If (_preAssemblyValue Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _preAssemblyValue.Equals(value)) OrElse (value Is Nothing AndAlso _preAssemblyValue IsNot Nothing)) Then
                    _preAssemblyValue = value
                    _items = Nothing
                    OnPropertyChanged("PreAssemblyValue")
                End If
            End Set
        End Property

        Public Overridable Property DisplayColor() As String
            Get
                Return _displayColor
            End Get
            Set(ByVal value As String)
                If (_displayColor Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _displayColor.Equals(value)) OrElse (value Is Nothing AndAlso _displayColor IsNot Nothing)) Then
                    _displayColor = value
                    _items = Nothing
                    OnPropertyChanged("DisplayColor")
                End If
            End Set
        End Property

        Public Overridable Property SortOrder() As Integer
            Get
                Return _sortOrder
            End Get
            Set(ByVal value As Integer)
                If (CObj(_sortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _sortOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sortOrder) IsNot Nothing)) Then
                    _sortOrder = value
                    _items = Nothing
                    OnPropertyChanged("SortOrder")
                End If
            End Set
        End Property

        Public Overridable Property LeadupSeconds() As Int16
            Get
                Return _leadupSeconds
            End Get
            Set(ByVal value As Int16)
                If (CObj(_leadupSeconds) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _leadupSeconds.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_leadupSeconds) IsNot Nothing)) Then
                    _leadupSeconds = value
                    _items = Nothing
                    OnPropertyChanged("LeadupSeconds")
                End If
            End Set
        End Property

        Public Overridable Property TimeOnDisplay() As Date?
            Get
                Return _timeOnDisplay
            End Get
            Set(ByVal value As Date?)
                ' Same nullable pattern as Id. DateTime equality ignores Kind, so only a tick
                ' difference or a switch to or from Nothing raises TimeOnDisplay.
                If (Not _timeOnDisplay.HasValue AndAlso value.HasValue) OrElse (_timeOnDisplay.HasValue AndAlso Not _timeOnDisplay.Value.Equals(value)) Then
                    _timeOnDisplay = value
                    _items = Nothing
                    OnPropertyChanged("TimeOnDisplay")
                End If
            End Set
        End Property

        Public Overridable Property TimeOffDisplay() As Date?
            Get
                Return _timeOffDisplay
            End Get
            Set(ByVal value As Date?)
                If (Not _timeOffDisplay.HasValue AndAlso value.HasValue) OrElse (_timeOffDisplay.HasValue AndAlso Not _timeOffDisplay.Value.Equals(value)) Then
                    _timeOffDisplay = value
                    _items = Nothing
                    OnPropertyChanged("TimeOffDisplay")
                End If
            End Set
        End Property

        Public Overridable Property DisplayItemType() As Int16
            Get
                Return _displayItemType
            End Get
            Set(ByVal value As Int16)
                If (CObj(_displayItemType) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _displayItemType.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_displayItemType) IsNot Nothing)) Then
                    _displayItemType = value
                    _items = Nothing
                    OnPropertyChanged("DisplayItemType")
                End If
            End Set
        End Property

        Public Overridable Property SalesItemId() As Long?
            Get
                Return _salesItemId
            End Get
            Set(ByVal value As Long?)
                If (Not _salesItemId.HasValue AndAlso value.HasValue) OrElse (_salesItemId.HasValue AndAlso Not _salesItemId.Value.Equals(value)) Then
                    _salesItemId = value
                    _items = Nothing
                    OnPropertyChanged("SalesItemId")
                End If
            End Set
        End Property

        Public Overridable Property Dirty() As Boolean
            Get
                Return _dirty
            End Get
            Set(ByVal value As Boolean)
                ' Dirty goes through the same change path, so flipping the flag also clears Items
                ' and raises a notification.
                If (CObj(_dirty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _dirty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dirty) IsNot Nothing)) Then
                    _dirty = value
                    _items = Nothing
                    OnPropertyChanged("Dirty")
                End If
            End Set
        End Property
#End Region

#Region " Constructors & object reader "

        ''' <summary>
        ''' Leaves every field at its language default: Nothing for nullables and strings, 0 for
        ''' numbers and False for Dirty. These are not the MinValue markers that Empty and the
        ''' loaders use.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Writes fields directly rather than through the properties, so no PropertyChanged is
        ''' raised and _items stays Nothing until Items is first read.
        ''' </summary>
        Public Sub New(ByVal id As Long?, _
                       ByVal entityId As Long, _
                       ByVal businessDate As DateTime, _
                       ByVal productionItemId As Integer, _
                       ByVal [alias] As String, _
                       ByVal interval As Double, _
                       ByVal pieceCountBatchSize As Double, _
                       ByVal batchValueText As String, _
                       ByVal panCountText As String, _
                       ByVal preAssemblyValue As String, _
                       ByVal displayColor As String, _
                       ByVal sortOrder As Integer, _
                       ByVal leadupSeconds As Int16, _
                       ByVal timeOnDisplay As Date?, _
                       ByVal timeOffDisplay As Date?, _
                       ByVal displayItemType As Int16, _
                       ByVal salesItemId As Long?, _
                       ByVal dirty As Boolean)
            _id = id
            _entityId = entityId
            _businessDate = businessDate
            _productionItemId = productionItemId
            _alias = [alias]
            _interval = interval
            _pieceCountBatchSize = pieceCountBatchSize
            _batchValueText = batchValueText
            _panCountText = panCountText
            _preAssemblyValue = preAssemblyValue
            _displayColor = displayColor
            _sortOrder = sortOrder
            _leadupSeconds = leadupSeconds
            _timeOnDisplay = timeOnDisplay
            _timeOffDisplay = timeOffDisplay
            _displayItemType = displayItemType
            _salesItemId = salesItemId
            _dirty = dirty
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            ' Delegates with closeAfterRead True, so the reader is closed after this single row.
            ' That suits one-row results only.
            Me.New(reader, True)
        End Sub
        ''' <summary>
        ''' Reads the reader's current row without calling Read, so the caller must already have
        ''' advanced it. Each column is requested with its own fallback: Nothing for nullable and
        ''' string fields, the type's MinValue for numbers, DATETIME_NULL for BusinessDate and False
        ''' for Dirty.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            _id = DataHelper.TryGetValueFromReader(Of Long?)(reader, "Id", Nothing)
            _entityId = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityId", Long.MinValue)
            _businessDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "BusinessDate", MxConstants.DATETIME_NULL)
            _productionItemId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ProductionItemId", Integer.MinValue)
            _alias = DataHelper.TryGetValueFromReader(Of String)(reader, "Alias", Nothing)
            _interval = DataHelper.TryGetValueFromReader(Of Double)(reader, "Interval", Double.MinValue)
            _pieceCountBatchSize = DataHelper.TryGetValueFromReader(Of Double)(reader, "PieceCountBatchSize", Double.MinValue)
            _batchValueText = DataHelper.TryGetValueFromReader(Of String)(reader, "BatchValueText", Nothing)
            _panCountText = DataHelper.TryGetValueFromReader(Of String)(reader, "PanCountText", Nothing)
            _preAssemblyValue = DataHelper.TryGetValueFromReader(Of String)(reader, "PreAssemblyValue", Nothing)
            _displayColor = DataHelper.TryGetValueFromReader(Of String)(reader, "DisplayColor", Nothing)
            _sortOrder = DataHelper.TryGetValueFromReader(Of Integer)(reader, "SortOrder", Integer.MinValue)
            _leadupSeconds = DataHelper.TryGetValueFromReader(Of Int16)(reader, "LeadupSeconds", Int16.MinValue)
            _timeOnDisplay = DataHelper.TryGetValueFromReader(Of Date?)(reader, "TimeOnDisplay", Nothing)
            _timeOffDisplay = DataHelper.TryGetValueFromReader(Of Date?)(reader, "TimeOffDisplay", Nothing)
            _displayItemType = DataHelper.TryGetValueFromReader(Of Int16)(reader, "DisplayItemType", Int16.MinValue)
            _salesItemId = DataHelper.TryGetValueFromReader(Of Long?)(reader, "SalesItemId", Nothing)
            _dirty = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Dirty", False)

            ' Only closes when asked. The list loader passes False so that it can keep reading
            ' further rows.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Uses the same key names that Items writes. Unlike the reader constructor, its string
        ''' fallbacks are String.Empty rather than Nothing, so an absent Alias yields "" here but
        ''' Nothing from a reader.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _id = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "Id", Nothing)
            _entityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", Long.MinValue)
            _businessDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "BusinessDate", MxConstants.DATETIME_NULL)
            _productionItemId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ProductionItemId", Integer.MinValue)
            _alias = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Alias", String.Empty)
            _interval = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Interval", Double.MinValue)
            _pieceCountBatchSize = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PieceCountBatchSize", Double.MinValue)
            _batchValueText = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BatchValueText", String.Empty)
            _panCountText = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PanCountText", String.Empty)
            _preAssemblyValue = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PreAssemblyValue", String.Empty)
            _displayColor = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DisplayColor", String.Empty)
            _sortOrder = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SortOrder", Integer.MinValue)
            _leadupSeconds = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "LeadupSeconds", Int16.MinValue)
            _timeOnDisplay = DataHelper.TryGetValueFromDictionary(Of Date?)(dictionary, "TimeOnDisplay", Nothing)
            _timeOffDisplay = DataHelper.TryGetValueFromDictionary(Of Date?)(dictionary, "TimeOffDisplay", Nothing)
            _displayItemType = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "DisplayItemType", Int16.MinValue)
            _salesItemId = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "SalesItemId", Nothing)
            _dirty = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Dirty", False)
        End Sub

        ''' <summary>
        ''' XmlIgnore keeps the computed map out of XML serialization, so only the individual
        ''' properties are written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get

                ' Built on first access after construction or after any effective setter call. For
                ' example, reading Items, then setting SortOrder from 3 to 5, then reading again
                ' gives a fresh map holding 5. Values are boxed copies or immutable strings, so
                ' editing the returned dictionary never changes the fields.
                If Me._items Is Nothing Then
                    Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
                    Me._items.Add("Id", Me._id)
                    Me._items.Add("EntityId", Me._entityId)
                    Me._items.Add("BusinessDate", Me._businessDate)
                    Me._items.Add("ProductionItemId", Me._productionItemId)
                    Me._items.Add("Alias", Me._alias)
                    Me._items.Add("Interval", Me._interval)
                    Me._items.Add("PieceCountBatchSize", Me._pieceCountBatchSize)
                    Me._items.Add("BatchValueText", Me._batchValueText)
                    Me._items.Add("PanCountText", Me._panCountText)
                    Me._items.Add("PreAssemblyValue", Me._preAssemblyValue)
                    Me._items.Add("DisplayColor", Me._displayColor)
                    Me._items.Add("SortOrder", Me._sortOrder)
                    Me._items.Add("LeadupSeconds", Me._leadupSeconds)
                    Me._items.Add("TimeOnDisplay", Me._timeOnDisplay)
                    Me._items.Add("TimeOffDisplay", Me._timeOffDisplay)
                    Me._items.Add("DisplayItemType", Me._displayItemType)
                    Me._items.Add("SalesItemId", Me._salesItemId)
                    Me._items.Add("Dirty", Me._dirty)
                End If

                ' Between changes every call returns the same dictionary instance.
                Return _items
            End Get
        End Property
#End Region

#Region " Static Methods "

        ''' <summary>
        ''' Shared marker instance whose fields hold the same "no value" markers the loaders use,
        ''' with strings set to String.Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As DLPSDisplayItem
            Get
                ' Built once on first access. The same instance is returned on every later call,
                ' so any change made through it is seen by all later callers of Empty.
                If _empty Is Nothing Then
                    _empty = New DLPSDisplayItem
                    With _empty
                        ' Assignments go through the setters, so on the fresh instance only
                        ' properties that differ from the language defaults raise PropertyChanged.
                        ' Id = Nothing raises nothing, while Alias = String.Empty (from Nothing)
                        ' does.
                        .Id = Nothing
                        .EntityId = Long.MinValue
                        .BusinessDate = MxConstants.DATETIME_NULL
                        .ProductionItemId = Integer.MinValue
                        .Alias = String.Empty
                        .Interval = Double.MinValue
                        .PieceCountBatchSize = Double.MinValue
                        .BatchValueText = String.Empty
                        .PanCountText = String.Empty
                        .PreAssemblyValue = String.Empty
                        .DisplayColor = String.Empty
                        .SortOrder = Integer.MinValue
                        .LeadupSeconds = Int16.MinValue
                        .TimeOnDisplay = Nothing
                        .TimeOffDisplay = Nothing
                        .DisplayItemType = Int16.MinValue
                        .SalesItemId = Nothing
                        .Dirty = False
                    End With
                End If
                Return _empty
            End Get
        End Property
#End Region

#Region " Column Identification "

        ''' <summary>
        ''' Collects PropertyInfo objects by name, in the same order as the Items keys and the
        ''' constructor parameters. Type.GetProperty returns Nothing for a name it cannot find, so a
        ''' renamed property must be renamed here too.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim info As New PropertyInfoCollection

            Dim t As System.Type = GetType(DLPSDisplayItem)

            info.Add(t.GetProperty("Id"))
            info.Add(t.GetProperty("EntityId"))
            info.Add(t.GetProperty("BusinessDate"))
            info.Add(t.GetProperty("ProductionItemId"))
            info.Add(t.GetProperty("Alias"))
            info.Add(t.GetProperty("Interval"))
            info.Add(t.GetProperty("PieceCountBatchSize"))
            info.Add(t.GetProperty("BatchValueText"))
            info.Add(t.GetProperty("PanCountText"))
            info.Add(t.GetProperty("PreAssemblyValue"))
            info.Add(t.GetProperty("DisplayColor"))
            info.Add(t.GetProperty("SortOrder"))
            info.Add(t.GetProperty("LeadupSeconds"))
            info.Add(t.GetProperty("TimeOnDisplay"))
            info.Add(t.GetProperty("TimeOffDisplay"))
            info.Add(t.GetProperty("DisplayItemType"))
            info.Add(t.GetProperty("SalesItemId"))
            info.Add(t.GetProperty("Dirty"))

            Return info
        End Function
        ''' <summary>
        ''' Returns the same list as PropertyInformation; it is what CreateReader passes when
        ''' exposing a list as a reader.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class
    ''' <summary>
    ''' List of display items that adds loading from a data reader and conversion back into a
    ''' reader.
    ''' </summary>
    <Serializable()> _
    Public Class DLPSDisplayItemList
        Inherits System.Collections.Generic.List(Of DLPSDisplayItem)

        ''' <summary>
        ''' Starts empty. Items are then added through the inherited List methods.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Copies the references from the given sequence into the new list.
        ''' </summary>
        Public Sub New(ByVal collection As IEnumerable(Of DLPSDisplayItem))
            MyBase.New(collection)
        End Sub
        ''' <summary>
        ''' Delegates with closeAfterRead True, so the reader is closed once every row has been
        ''' loaded.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub
        ''' <summary>
        ''' Calls Read once per row and builds one item from each current row. A reader with no rows
        ''' yields an empty list.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            ' Load Code
            While reader.Read
                ' Passes False so the item constructor does not close the reader in the middle of
                ' the loop.
                MyBase.Add(New DLPSDisplayItem(reader, False))
            End While

            ' Close the reader if requested
            If Not reader.IsClosed Then
                ' Skipped when the reader is already closed, so a reader closed elsewhere is not
                ' closed a second time.
                If closeAfterRead Then reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' ToArray produces an array of the same item references, and array covariance lets it seed
        ''' a new List(Of EntityBase). The items are shared with this list, not copied.
        ''' </summary>
        Public Function ToBaseList() As Generic.List(Of EntityBase)
            Return New Generic.List(Of EntityBase)(ToArray)
        End Function
        ''' <summary>
        ''' Wraps this list with the column list from ReaderPropertyInformation, so the reader's
        ''' columns follow that property order.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of DLPSDisplayItem)
            Return New MxBusinessObjectDataReader(Of DLPSDisplayItem)(Me, DLPSDisplayItem.ReaderPropertyInformation)
        End Function
    End Class
End Namespace

' Represents one incoming stock transfer of an item: source store, date, quantity, unit, transfer
' id, comment and cost, carried as an EntityBase. An instance is filled from a data reader row, a
' dictionary, another instance or explicit arguments. The same nine names are then exposed as a
' cached Items dictionary and as reflected property metadata for reader generation. Setters that
' change a value discard the cache and call OnPropertyChanged, while constructors write fields
' directly without notifying.
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities


''' <summary>
''' Serializable lets the entity, including its cached _items dictionary, pass through binary
''' serialization.
''' </summary>
<Serializable()> _
Public Class ItemTransferIn
    Inherits EntityBase

#Region "Fields"

    ''' <summary>
    ''' Hidden from debugger variable windows; the properties show the same data. TransferId, like
    ''' ItemId, is a Long and starts at 0 when the parameterless constructor is used.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fromStoreName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferQty As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportingUomName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _comment As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferCost As Decimal = 0

    ' Private field to hold Empty which should not be displayed in the object browser
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ItemTransferIn
#End Region

#Region "Properties"

    ''' <summary>
    ''' Boxing a Long never yields Nothing, so only the Equals test decides; assigning the current
    ''' value is a no-op with no notification.
    ''' </summary>
    Public Overridable Property ItemId() As Long
        Get
            Return _itemId
        End Get
        Set(ByVal Value As Long)
            'equality check handles strings and nullable types
            If CObj(_itemId) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               (CObj(Value) IsNot Nothing AndAlso Not _itemId.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(_itemId) IsNot Nothing) Then
                _itemId = Value
                ' Clearing the cache makes Items reflect the new field value on its next read.
                _items = Nothing
                OnPropertyChanged("ItemId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The string check handles Nothing on either side and compares ordinally: "Main" to "main" is
    ''' a change, Nothing to Nothing is not. _fromStoreName.Equals is reached only when both sides
    ''' are non-Nothing.
    ''' </summary>
    Public Overridable Property FromStoreName() As String
        Get
            Return _fromStoreName
        End Get
        Set(ByVal Value As String)
            'equality check handles strings and nullable types
            If _fromStoreName Is Nothing AndAlso Value IsNot Nothing OrElse _
               (Value IsNot Nothing AndAlso Not _fromStoreName.Equals(Value) OrElse Value Is Nothing AndAlso _fromStoreName IsNot Nothing) Then
                _fromStoreName = Value
                _items = Nothing
                OnPropertyChanged("FromStoreName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime.Equals looks only at ticks, so re-assigning the same instant with another
    ''' DateTimeKind is ignored and the old Kind is kept.
    ''' </summary>
    Public Overridable Property TransferDate() As DateTime
        Get
            Return _transferDate
        End Get
        Set(ByVal Value As DateTime)
            'equality check handles strings and nullable types
            If CObj(_transferDate) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               (CObj(Value) IsNot Nothing AndAlso Not _transferDate.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(_transferDate) IsNot Nothing) Then
                _transferDate = Value
                _items = Nothing
                OnPropertyChanged("TransferDate")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal Value As String)
            'equality check handles strings and nullable types
            If _itemCode Is Nothing AndAlso Value IsNot Nothing OrElse _
               (Value IsNot Nothing AndAlso Not _itemCode.Equals(Value) OrElse Value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = Value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal equality ignores trailing zeros, so 2.50 over 2.5 is not treated as a change.
    ''' </summary>
    Public Overridable Property TransferQty() As Decimal
        Get
            Return _transferQty
        End Get
        Set(ByVal Value As Decimal)
            'equality check handles strings and nullable types
            If CObj(_transferQty) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               (CObj(Value) IsNot Nothing AndAlso Not _transferQty.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(_transferQty) IsNot Nothing) Then
                _transferQty = Value
                _items = Nothing
                OnPropertyChanged("TransferQty")
            End If
        End Set
    End Property

    Public Overridable Property ReportingUomName() As String
        Get
            Return _reportingUomName
        End Get
        Set(ByVal Value As String)
            'equality check handles strings and nullable types
            If _reportingUomName Is Nothing AndAlso Value IsNot Nothing OrElse _
               (Value IsNot Nothing AndAlso Not _reportingUomName.Equals(Value) OrElse Value Is Nothing AndAlso _reportingUomName IsNot Nothing) Then
                _reportingUomName = Value
                _items = Nothing
                OnPropertyChanged("ReportingUomName")
            End If
        End Set
    End Property

    Public Overridable Property TransferId() As Long
        Get
            Return _transferId
        End Get
        Set(ByVal Value As Long)
            'equality check handles strings and nullable types
            If CObj(_transferId) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               (CObj(Value) IsNot Nothing AndAlso Not _transferId.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(_transferId) IsNot Nothing) Then
                _transferId = Value
                _items = Nothing
                OnPropertyChanged("TransferId")
            End If
        End Set
    End Property

    Public Overridable Property Comment() As String
        Get
            Return _comment
        End Get
        Set(ByVal Value As String)
            'equality check handles strings and nullable types
            If _comment Is Nothing AndAlso Value IsNot Nothing OrElse _
               (Value IsNot Nothing AndAlso Not _comment.Equals(Value) OrElse Value Is Nothing AndAlso _comment IsNot Nothing) Then
                _comment = Value
                _items = Nothing
                OnPropertyChanged("Comment")
            End If
        End Set
    End Property

    Public Overridable Property TransferCost() As Decimal
        Get
            Return _transferCost
        End Get
        Set(ByVal Value As Decimal)
            'equality check handles strings and nullable types
            If CObj(_transferCost) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               (CObj(Value) IsNot Nothing AndAlso Not _transferCost.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(_transferCost) IsNot Nothing) Then
                _transferCost = Value
                _items = Nothing
                OnPropertyChanged("TransferCost")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Create a new instance (used by reader constructor and factory methods)
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Create a new instance
    ''' </summary>
    Public Sub New( _
        ByVal itemId As Long, _
        ByVal fromStoreName As String, _
        ByVal transferDate As DateTime, _
        ByVal itemCode As String, _
        ByVal transferQty As Decimal, _
        ByVal reportingUomName As String, _
        ByVal transferId As Long, _
        ByVal comment As String, _
        ByVal transferCost As Decimal)

        ' Direct field writes: no change notification and no cache reset are needed because _items
        ' has not been built yet.
        _itemId = itemId
        _fromStoreName = fromStoreName
        _transferDate = transferDate
        _itemCode = itemCode
        _transferQty = transferQty
        _reportingUomName = reportingUomName
        _transferId = transferId
        _comment = comment
        _transferCost = transferCost

    End Sub

    ''' <summary>
    ''' Create a new instance from an IDataReader
    ''' </summary>
    ''' <param name="reader"></param>
    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after reading just the current row; for multi-row reads use the
        ' overload with closeAfterRead set to False and advance the reader yourself.
        Me.New(reader, True) 'assume true
    End Sub

    ''' <summary>
    ''' Create a new instance from an IDataReader
    ''' </summary>
    ''' <param name="reader"></param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' Reads the row the reader is positioned on without calling Read. String columns fall back
        ' to Nothing, while the dictionary constructor and Empty use String.Empty for them.
        _itemId = TryGetValueFromReader(reader, "ItemId", Long.MinValue)
        _fromStoreName = TryGetValueFromReader(reader, "FromStoreName", CType(Nothing, String))
        ' The date fallback here is DateTime.MinValue, not the DATETIME_NULL constant ItemDelivery
        ' uses, so the two entities mark a missing date differently.
        _transferDate = TryGetValueFromReader(reader, "TransferDate", DateTime.MinValue)
        _itemCode = TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        _transferQty = TryGetValueFromReader(reader, "TransferQty", Decimal.Zero)
        _reportingUomName = TryGetValueFromReader(reader, "ReportingUomName", CType(Nothing, String))
        ' TransferId falls back to Long.MinValue, as ItemId does, which matches the values Empty
        ' assigns.
        _transferId = TryGetValueFromReader(reader, "TransferId", Long.MinValue)
        _comment = TryGetValueFromReader(reader, "Comment", CType(Nothing, String))
        _transferCost = TryGetValueFromReader(reader, "TransferCost", Decimal.Zero)

        ' Reached only if every field read succeeded; an exception above leaves the reader open.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Create a new instance from an IDictionary
    ''' </summary>
    ''' <param name="dictionary"></param>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)

        ' Same keys as the reader constructor, but missing strings become String.Empty; a
        ' dictionary without "Comment" yields "" here and Nothing from a reader.
        _itemId = TryGetValueFromDictionary(dictionary, "ItemId", Long.MinValue)
        _fromStoreName = TryGetValueFromDictionary(dictionary, "FromStoreName", String.Empty)
        _transferDate = TryGetValueFromDictionary(dictionary, "TransferDate", DateTime.MinValue)
        _itemCode = TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _transferQty = TryGetValueFromDictionary(dictionary, "TransferQty", Decimal.Zero)
        _reportingUomName = TryGetValueFromDictionary(dictionary, "ReportingUomName", String.Empty)
        _transferId = TryGetValueFromDictionary(dictionary, "TransferId", Long.MinValue)
        _comment = TryGetValueFromDictionary(dictionary, "Comment", String.Empty)
        _transferCost = TryGetValueFromDictionary(dictionary, "TransferCost", Decimal.Zero)

    End Sub

    ''' <summary>
    ''' Create a new instance from an existing instance
    ''' </summary>
    ''' <param name="source"></param>
    Public Sub New(ByVal source As ItemTransferIn)

        ' Goes through the setters, so each value that differs from a fresh instance's defaults
        ' raises a notification. Passing Nothing as source throws on the first access.
        Me.ItemId = source.ItemId
        Me.FromStoreName = source.FromStoreName
        Me.TransferDate = source.TransferDate
        Me.ItemCode = source.ItemCode
        Me.TransferQty = source.TransferQty
        Me.ReportingUomName = source.ReportingUomName
        Me.TransferId = source.TransferId
        Me.Comment = source.Comment
        Me.TransferCost = source.TransferCost

    End Sub

#End Region

#Region "EntityBase Implementation"

    ''' <summary>
    ''' Lazily built snapshot of the fields, reset to Nothing by every changing setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get

            ' Rebuilt only when missing; between changes the same dictionary object is returned,
            ' and writing into it does not alter the fields.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)
                _items.Add("ItemId", Me._itemId)
                _items.Add("FromStoreName", Me._fromStoreName)
                _items.Add("TransferDate", Me._transferDate)
                _items.Add("ItemCode", Me._itemCode)
                _items.Add("TransferQty", Me._transferQty)
                _items.Add("ReportingUomName", Me._reportingUomName)
                _items.Add("TransferId", Me._transferId)
                _items.Add("Comment", Me._comment)
                _items.Add("TransferCost", Me._transferCost)

            End If

            Return _items

        End Get
    End Property

    ''' <summary>
    ''' Built once on first access and shared by all later callers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ItemTransferIn
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ItemTransferIn()
                With emptyInstance
                    .ItemId = Long.MinValue
                    .FromStoreName = String.Empty
                    ' Uses DateTime.MinValue and Long.MinValue like the reader and dictionary
                    ' fallbacks, so a record loaded with missing date and ids carries the same
                    ' values as Empty.
                    .TransferDate = DateTime.MinValue
                    .ItemCode = String.Empty
                    .TransferQty = Decimal.Zero
                    .ReportingUomName = String.Empty
                    .TransferId = Long.MinValue
                    .Comment = String.Empty
                    .TransferCost = Decimal.Zero
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Reflection lookups by name in the Items order; a renamed property leaves a Nothing entry
    ''' unless its string is updated. Each call returns a freshly built collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

        Dim coll As New PropertyInfoCollection
        Dim itemType As Type = GetType(ItemTransferIn)

        coll.Add(itemType.GetProperty("ItemId"))
        coll.Add(itemType.GetProperty("FromStoreName"))
        coll.Add(itemType.GetProperty("TransferDate"))
        coll.Add(itemType.GetProperty("ItemCode"))
        coll.Add(itemType.GetProperty("TransferQty"))
        coll.Add(itemType.GetProperty("ReportingUomName"))
        coll.Add(itemType.GetProperty("TransferId"))
        coll.Add(itemType.GetProperty("Comment"))
        coll.Add(itemType.GetProperty("TransferCost"))

        Return coll

    End Function

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Same list as PropertyInformation, kept as a separate entry point for code that builds
        ' readers over these entities.
        Return PropertyInformation()
    End Function

#End Region
End Class

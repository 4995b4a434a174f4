' Defines a transfer-out row entity with its list type. Each ItemTransferOut holds nine values
' loaded from a reader row, a dictionary, constructor arguments or another instance. Its setters
' store only real changes, invalidate the lazily built Items dictionary and call
' OnPropertyChanged. PropertyInformation reports those properties in the order Items uses.
' ItemTransferOutList fills itself from every row a reader returns or from any sequence, makes
' item-by-item copies, and wraps itself in a data reader built from that property list.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports System.Reflection
Imports System.Collections.ObjectModel
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' Column names appear as string literals in the reader, dictionary, Items and PropertyInformation
''' members, and all four must agree for a field to round-trip.
''' </summary>
<Serializable()> Public Class ItemTransferOut
    Inherits EntityBase

    Sub New()
    End Sub
    ''' <summary>
    ''' Writes the fields directly, so construction raises no change notifications and leaves Items
    ''' to be built on first read.
    ''' </summary>
    Sub New(itemId As Long, toStoreName As String, transferDate As Date, itemCode As String, transferQty As Decimal, reportingUomName As String, transferId As Long, comment As String, transferCost As Decimal)
        _itemId = itemId
        _toStoreName = toStoreName
        _transferDate = transferDate
        _itemCode = itemCode
        _transferQty = transferQty
        _reportingUomName = reportingUomName
        _transferId = transferId
        _comment = comment
        _transferCost = transferCost
    End Sub
    ''' <summary>
    ''' Reads one row and then closes the reader.
    ''' </summary>
    Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Expects the reader to be positioned on a row already. Absent columns fall back to Nothing
    ''' for strings, Long.MinValue for both ids, Date.MinValue for TransferDate and zero for
    ''' quantity and cost. These match Empty except for the strings, which Empty sets to
    ''' String.Empty.
    ''' </summary>
    Sub New(reader As IDataReader, closeAfterRead As Boolean)
        _itemId = DataHelper.TryGetValueFromReader(reader, "ItemId", Long.MinValue)
        _toStoreName = DataHelper.TryGetValueFromReader(reader, "ToStoreName", CType(Nothing, String))
        _transferDate = DataHelper.TryGetValueFromReader(reader, "TransferDate", Date.MinValue)
        _itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        _transferQty = DataHelper.TryGetValueFromReader(reader, "TransferQty", Decimal.Zero)
        _reportingUomName = DataHelper.TryGetValueFromReader(reader, "ReportingUomName", CType(Nothing, String))
        _transferId = DataHelper.TryGetValueFromReader(reader, "TransferId", Long.MinValue)
        _comment = DataHelper.TryGetValueFromReader(reader, "Comment", CType(Nothing, String))
        _transferCost = DataHelper.TryGetValueFromReader(reader, "TransferCost", Decimal.Zero)

        ' Left open when called from ItemTransferOutList so the list can advance to the next row.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Unlike the reader path, missing string keys fall back to String.Empty here, so a check
    ''' against Nothing gives different results depending on how the entity was loaded.
    ''' </summary>
    Sub New(dictionary As IDictionary)
        _itemId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemId", Long.MinValue)
        _toStoreName = DataHelper.TryGetValueFromDictionary(dictionary, "ToStoreName", String.Empty)
        _transferDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "TransferDate", Date.MinValue)
        _itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _transferQty = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferQty", Decimal.Zero)
        _reportingUomName = DataHelper.TryGetValueFromDictionary(dictionary, "ReportingUomName", String.Empty)
        _transferId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransferId", Long.MinValue)
        _comment = DataHelper.TryGetValueFromDictionary(dictionary, "Comment", String.Empty)
        _transferCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferCost", Decimal.Zero)
    End Sub

    ''' <summary>
    ''' Goes through the setters, so any value differing from a fresh instance raises
    ''' OnPropertyChanged: a source TransferQty of 0 raises nothing, while a TransferId of
    ''' Long.MinValue does because the fresh value is 0.
    ''' </summary>
    Sub New(source As ItemTransferOut)
        ItemId = source.ItemId
        ToStoreName = source.ToStoreName
        TransferDate = source.TransferDate
        ItemCode = source.ItemCode
        TransferQty = source.TransferQty
        ReportingUomName = source.ReportingUomName
        TransferId = source.TransferId
        Comment = source.Comment
        TransferCost = source.TransferCost
    End Sub

    Private _itemId As Long
    Public Overridable Property ItemId As Long
        Get
            Return _itemId
        End Get
        Set(value As Long)
            ' For a Long the boxed value is never Nothing, so the condition reduces to Not
            ' _itemId.Equals(value).
            If CObj(_itemId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _itemId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemId) IsNot Nothing) Then
                _itemId = value
                _items = Nothing
                OnPropertyChanged("ItemId")
            End If
        End Set
    End Property
    Private _toStoreName As String
    Public Overridable Property ToStoreName As String
        Get
            Return _toStoreName
        End Get
        Set(value As String)
            ' The first and third clauses handle Nothing on one side only; the middle clause is
            ' reached only with _toStoreName set, so its Equals call cannot run on Nothing.
            If _toStoreName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _toStoreName.Equals(value)) OrElse (value Is Nothing AndAlso _toStoreName IsNot Nothing) Then
                _toStoreName = value
                _items = Nothing
                OnPropertyChanged("ToStoreName")
            End If
        End Set
    End Property
    Private _transferDate As Date
    Public Overridable Property TransferDate As Date
        Get
            Return _transferDate
        End Get
        Set(value As Date)
            ' Date.Equals compares ticks only, so a value with the same ticks but a different Kind
            ' counts as equal and its Kind is not stored.
            If CObj(_transferDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferDate) IsNot Nothing) Then
                _transferDate = value
                _items = Nothing
                OnPropertyChanged("TransferDate")
            End If
        End Set
    End Property
    Private _itemCode As String
    Public Overridable Property ItemCode As String
        Get
            Return _itemCode
        End Get
        Set(value As String)
            If _itemCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    Private _transferQty As Decimal = Decimal.Zero
    Public Overridable Property TransferQty As Decimal
        Get
            Return _transferQty
        End Get
        Set(value As Decimal)
            If CObj(_transferQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferQty) IsNot Nothing) Then
                _transferQty = value
                _items = Nothing
                OnPropertyChanged("TransferQty")
            End If
        End Set
    End Property
    Private _reportingUomName As String
    Public Overridable Property ReportingUomName As String
        Get
            Return _reportingUomName
        End Get
        Set(value As String)
            If _reportingUomName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _reportingUomName.Equals(value)) OrElse (value Is Nothing AndAlso _reportingUomName IsNot Nothing) Then
                _reportingUomName = value
                _items = Nothing
                OnPropertyChanged("ReportingUomName")
            End If
        End Set
    End Property
    Private _transferId As Long
    Public Overridable Property TransferId As Long
        Get
            Return _transferId
        End Get
        Set(value As Long)
            If CObj(_transferId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferId) IsNot Nothing) Then
                _transferId = value
                _items = Nothing
                OnPropertyChanged("TransferId")
            End If
        End Set
    End Property
    Private _comment As String
    Public Overridable Property Comment As String
        Get
            Return _comment
        End Get
        Set(value As String)
            If _comment Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _comment.Equals(value)) OrElse (value Is Nothing AndAlso _comment IsNot Nothing) Then
                _comment = value
                _items = Nothing
                OnPropertyChanged("Comment")
            End If
        End Set
    End Property
    Private _transferCost As Decimal = Decimal.Zero
    Public Overridable Property TransferCost As Decimal
        Get
            Return _transferCost
        End Get
        Set(value As Decimal)
            ' Decimal equality ignores scale, so assigning 2.50 over 2.5 keeps the stored 2.5 and
            ' raises nothing.
            If CObj(_transferCost) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferCost) IsNot Nothing) Then
                _transferCost = value
                _items = Nothing
                OnPropertyChanged("TransferCost")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cached name-to-value map; it is Nothing until the first read and again after any setter
    ''' runs.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' Rebuilt only after a setter has cleared it. The boxed values are a snapshot, so a
            ' dictionary obtained earlier keeps the old values after a later change.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemId", _itemId)
                _items.Add("ToStoreName", _toStoreName)
                _items.Add("TransferDate", _transferDate)
                _items.Add("ItemCode", _itemCode)
                _items.Add("TransferQty", _transferQty)
                _items.Add("ReportingUomName", _reportingUomName)
                _items.Add("TransferId", _transferId)
                _items.Add("Comment", _comment)
                _items.Add("TransferCost", _transferCost)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shared sentinel created on first access and reused for every later call.
    ''' </summary>
    Private Shared _empty As ItemTransferOut
    Public Shared ReadOnly Property Empty As ItemTransferOut
        Get
            ' Setting properties on the returned object alters the shared sentinel itself.
            If _empty Is Nothing Then
                Dim emptyInstance As New ItemTransferOut()
                With emptyInstance
                    ' From a fresh instance's 0 this is a real change and raises a notification,
                    ' as do the String.Empty assignments over Nothing; the Decimal.Zero ones do
                    ' not.
                    .ItemId = Long.MinValue
                    .ToStoreName = String.Empty
                    .TransferDate = Date.MinValue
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
    ''' Property order follows Items, and a name with no matching public property makes GetProperty
    ''' return Nothing.
    ''' </summary>
    Overloads Shared Function PropertyInformation() As PropertyInfoCollection
        Dim collection As New PropertyInfoCollection()
        With GetType(ItemTransferOut)
            collection.Add(.GetProperty("ItemId"))
            collection.Add(.GetProperty("ToStoreName"))
            collection.Add(.GetProperty("TransferDate"))
            collection.Add(.GetProperty("ItemCode"))
            collection.Add(.GetProperty("TransferQty"))
            collection.Add(.GetProperty("ReportingUomName"))
            collection.Add(.GetProperty("TransferId"))
            collection.Add(.GetProperty("Comment"))
            collection.Add(.GetProperty("TransferCost"))
        End With
        Return collection
    End Function
    ''' <summary>
    ''' Returns the same set as PropertyInformation, built anew on each call.
    ''' </summary>
    Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
End Class

<Serializable()> Public Class ItemTransferOutList
    Inherits List(Of ItemTransferOut)

    Sub New()

    End Sub
    ''' <summary>
    ''' The base constructor copies the sequence's references, so the new list shares its entities
    ''' with the source.
    ''' </summary>
    Sub New(collection As IEnumerable(Of ItemTransferOut))
        MyBase.New(collection)
    End Sub
    Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Adds one entity per row until Read returns False, so a reader with no rows gives an empty
    ''' list.
    ''' </summary>
    Sub New(reader As IDataReader, closeAfterRead As Boolean)
        Try
            While reader.Read()
                Add(New ItemTransferOut(reader, False))
            End While
        Finally
            ' The Finally block closes the reader even when an entity constructor throws, and the
            ' IsClosed test skips a reader that is already closed.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The array holds the same references, so the base list and this list share entity objects.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray())
    End Function
    ''' <summary>
    ''' Wraps this list in a data reader whose columns come from ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ItemTransferOut)
        Return New MxBusinessObjectDataReader(Of ItemTransferOut)(Me, ItemTransferOut.ReaderPropertyInformation)
    End Function
    ''' <summary>
    ''' Each element is rebuilt by the copy constructor, so the new list holds distinct objects and
    ''' changes to them do not reach this list.
    ''' </summary>
    Public Function Copy() As ItemTransferOutList
        Dim newList As New ItemTransferOutList()
        For Each b As ItemTransferOut In Me
            newList.Add(New ItemTransferOut(b))
        Next
        Return newList
    End Function
End Class

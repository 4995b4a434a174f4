' Holds one voided sales item of a transaction as an entity, plus a list of such entities, filled
' from explicit values, a data reader row or a dictionary. Each property setter compares the new
' value with its field. Only when the value changed does it store the value, discard the cached
' Items dictionary and call OnPropertyChanged, so Items is rebuilt lazily from the current fields.
' The reader and dictionary constructors pass MinValue sentinels or Nothing as fallbacks, the same
' values the shared Empty instance holds. The list class drives a reader row by row, and
' CreateReader turns a list back into a reader shaped by PropertyInformation.
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports System.Xml.Serialization

Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Sales

    <Serializable()> _
    Public Class TransactionSalesItemVoid
        Inherits EntityBase

#Region " Class Member Declarations "
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionSalesItemVoidID As Integer?
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionSummaryID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesItemID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _voidTypeID As Short
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _amount As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _quantity As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sequenceNo As Integer?
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionSalesItemID As Long?
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _voidedTransactionSalesItemId As Long?
        ''' <summary>
        ''' Backing field for the shared Empty instance, created on the first read of Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As TransactionSalesItemVoid
        ''' <summary>
        ''' Cache of field values built on demand by Items; every setter that changes a value sets
        ''' it to Nothing so the next read of Items reflects the current fields, and constructors
        ''' assign fields directly and leave it Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
#End Region

#Region " Public Interface "
        Public Overridable Property TransactionSalesItemVoidID() As Integer?
            Get
                Return _TransactionSalesItemVoidID
            End Get
            Set(ByVal Value As Integer?)
                ' A change is raised only when nullness differs or both have values that differ: 5
                ' to Nothing meets the first clause, Nothing to 7 the second, 5 to 7 the third,
                ' while Nothing to Nothing and 5 to 5 change nothing.
                If (_transactionSalesItemVoidID.HasValue = True AndAlso Value.HasValue = False) OrElse _
(_transactionSalesItemVoidID.HasValue = False AndAlso Value.HasValue = True) OrElse _
(_transactionSalesItemVoidID.HasValue = True AndAlso _
Value.HasValue = True AndAlso _
_transactionSalesItemVoidID.Value.Equals(Value) = False) Then

                    _TransactionSalesItemVoidID = Value

                    ' Dropping the cache before notifying means a handler that reads Items
                    ' rebuilds it from the already updated field rather than seeing the old
                    ' snapshot.
                    _items = Nothing
                    OnPropertyChanged("TransactionSalesItemVoidID")
                End If
            End Set
        End Property

        Public Overridable Property TransactionSummaryID() As Long
            Get
                Return _TransactionSummaryID
            End Get
            Set(ByVal Value As Long)
                ' A Long boxed by CObj is never Nothing, so only the middle clause can hold and
                ' the test reduces to Equals: 10 to 11 stores and notifies, 10 to 10 does nothing.
                If ((CObj(_transactionSummaryID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso _transactionSummaryID.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transactionSummaryID) Is Nothing)) Then
                    _TransactionSummaryID = Value

                    _items = Nothing
                    OnPropertyChanged("TransactionSummaryID")
                End If
            End Set
        End Property

        Public Overridable Property SalesItemID() As Long
            Get
                Return _SalesItemID
            End Get
            Set(ByVal Value As Long)
                If ((CObj(_salesItemID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso _salesItemID.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_salesItemID) Is Nothing)) Then
                    _SalesItemID = Value

                    _items = Nothing
                    OnPropertyChanged("SalesItemID")
                End If
            End Set
        End Property

        Public Overridable Property VoidTypeID() As Short
            Get
                Return _VoidTypeID
            End Get
            Set(ByVal Value As Short)
                If (CObj(_voidTypeID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso _voidTypeID.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_voidTypeID) Is Nothing) Then
                    _VoidTypeID = Value

                    _items = Nothing
                    OnPropertyChanged("VoidTypeID")
                End If
            End Set
        End Property

        Public Overridable Property Amount() As Decimal
            Get
                Return _Amount
            End Get
            Set(ByVal Value As Decimal)
                ' Decimal equality is by value, so 1.00 replacing 1.0 counts as no change even
                ' though the scale differs.
                If (CObj(_amount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso _amount.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_amount) Is Nothing) Then
                    _Amount = Value

                    _items = Nothing
                    OnPropertyChanged("Amount")
                End If
            End Set
        End Property

        Public Overridable Property Quantity() As Double
            Get
                Return _Quantity
            End Get
            Set(ByVal Value As Double)
                ' Double.Equals treats two NaN values as equal and 0.0 as equal to -0.0, so
                ' neither assigning NaN over NaN nor -0.0 over 0.0 raises a change.
                If (CObj(_quantity) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso _quantity.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_quantity) Is Nothing) Then
                    _Quantity = Value

                    _items = Nothing
                    OnPropertyChanged("Quantity")
                End If
            End Set
        End Property

        Public Overridable Property SequenceNo() As Integer?
            Get
                Return _SequenceNo
            End Get
            Set(ByVal Value As Integer?)
                If (_sequenceNo.HasValue = True AndAlso Value.HasValue = False) OrElse _
(_sequenceNo.HasValue = False AndAlso Value.HasValue = True) OrElse _
(_sequenceNo.HasValue = True AndAlso _
Value.HasValue = True AndAlso _
_sequenceNo.Value.Equals(Value) = False) Then

                    _SequenceNo = Value

                    _items = Nothing
                    OnPropertyChanged("SequenceNo")
                End If
            End Set
        End Property

        Public Overridable Property TransactionSalesItemID() As Long?
            Get
                Return _TransactionSalesItemID
            End Get
            Set(ByVal Value As Long?)
                If (_transactionSalesItemID.HasValue = True AndAlso Value.HasValue = False) OrElse _
(_transactionSalesItemID.HasValue = False AndAlso Value.HasValue = True) OrElse _
(_transactionSalesItemID.HasValue = True AndAlso _
Value.HasValue = True AndAlso _
_transactionSalesItemID.Value.Equals(Value) = False) Then

                    _TransactionSalesItemID = Value

                    _items = Nothing
                    OnPropertyChanged("TransactionSalesItemID")
                End If
            End Set
        End Property

        Public Overridable Property VoidedTransactionSalesItemId() As Long?
            Get
                Return _VoidedTransactionSalesItemId
            End Get
            Set(ByVal Value As Long?)
                If (_voidedTransactionSalesItemId.HasValue = True AndAlso Value.HasValue = False) OrElse _
(_voidedTransactionSalesItemId.HasValue = False AndAlso Value.HasValue = True) OrElse _
(_voidedTransactionSalesItemId.HasValue = True AndAlso _
Value.HasValue = True AndAlso _
_voidedTransactionSalesItemId.Value.Equals(Value) = False) Then

                    _VoidedTransactionSalesItemId = Value

                    _items = Nothing
                    OnPropertyChanged("VoidedTransactionSalesItemId")
                End If
            End Set
        End Property

#End Region

#Region " Constructors "
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns fields directly, bypassing the setters, so no change notification is raised and
        ''' Items stays unbuilt until first read.
        ''' </summary>
        Public Sub New( _
        ByVal transactionSalesItemVoidID As Integer?, _
        ByVal transactionSummaryID As Long , _
        ByVal salesItemID As Long , _
        ByVal voidTypeID As Short , _
        ByVal amount As Decimal , _
        ByVal quantity As Double , _
        ByVal sequenceNo As Integer? , _
        ByVal transactionSalesItemID As Long? , _
        ByVal voidedTransactionSalesItemId As Long?)

            _transactionSalesItemVoidID = transactionSalesItemVoidID
            _transactionSummaryID = transactionSummaryID
            _salesItemID = salesItemID
            _voidTypeID = voidTypeID
            _amount = amount
            _quantity = quantity
            _sequenceNo = sequenceNo
            _transactionSalesItemID = transactionSalesItemID
            _voidedTransactionSalesItemId = voidedTransactionSalesItemId
        End Sub

        Public Sub New(ByVal reader As System.Data.IDataReader)
            ' The single-argument form closes the reader after this one row; use the two-argument
            ' form with False to keep reading further rows.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads the row the reader is already positioned on; it does not call Read, so the caller
        ''' must advance the reader first.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
            ' Nullable columns fall back to Nothing and the others to their type's MinValue, the
            ' same values Empty holds, so a field filled by a fallback can be compared against
            ' Empty.
            _transactionSalesItemVoidID = DataHelper.TryGetValueFromReader(Of Integer?)(reader, "TransactionSalesItemVoidID", CType(Nothing, Integer?))
            _transactionSummaryID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionSummaryID", Long.MinValue)
            _salesItemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "SalesItemID", Long.MinValue)
            _voidTypeID = DataHelper.TryGetValueFromReader(Of Short)(reader, "VoidTypeID", Short.MinValue)
            _amount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Amount", Decimal.MinValue)
            _quantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "Quantity", Double.MinValue)
            _sequenceNo = DataHelper.TryGetValueFromReader(Of Integer?)(reader, "SequenceNo", CType(Nothing, Integer?))
            _transactionSalesItemID = DataHelper.TryGetValueFromReader(Of Long?)(reader, "TransactionSalesItemID", CType(Nothing, Long?))
            _voidedTransactionSalesItemId = DataHelper.TryGetValueFromReader(Of Long?)(reader, "VoidedTransactionSalesItemId", CType(Nothing, Long?))
            ' Closing here ends the reader for any further rows, which is why the list constructor
            ' passes False.
            If closeAfterRead = True Then reader.Close()
        End Sub

        ''' <summary>
        ''' Uses the same keys and fallbacks as the reader constructor, read from dictionary entries
        ''' instead of columns.
        ''' </summary>
        Public Sub New(ByVal dictionary As System.Collections.IDictionary)
            _transactionSalesItemVoidID = DataHelper.TryGetValueFromDictionary(Of Integer?)(dictionary, "TransactionSalesItemVoidID", CType(Nothing, Integer?))
            _transactionSummaryID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionSummaryID", Long.MinValue)
            _salesItemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
            _voidTypeID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "VoidTypeID", Short.MinValue)
            _amount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Amount", Decimal.MinValue)
            _quantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity", Double.MinValue)
            _sequenceNo = DataHelper.TryGetValueFromDictionary(Of Integer?)(dictionary, "SequenceNo", CType(Nothing, Integer?))
            _transactionSalesItemID = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "TransactionSalesItemID", CType(Nothing, Long?))
            _voidedTransactionSalesItemId = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "VoidedTransactionSalesItemId", CType(Nothing, Long?))
        End Sub

#End Region

#Region " IMxBusinessObject Implementation "
        ''' <summary>
        ''' Excluded from XML serialization because it only mirrors the fields; keys match the
        ''' property names and are added in the same order as PropertyInformation.
        ''' </summary>
        <XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built at most once between changes; values are boxed at build time, so a field
                ' change is only seen after a setter clears _items and this branch runs again.
                If (_items Is Nothing) Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("TransactionSalesItemVoidID", _transactionSalesItemVoidID)
                    _items.Add("TransactionSummaryID", _transactionSummaryID)
                    _items.Add("SalesItemID", _salesItemID)
                    _items.Add("VoidTypeID", _voidTypeID)
                    _items.Add("Amount", _amount)
                    _items.Add("Quantity", _quantity)
                    _items.Add("SequenceNo", _sequenceNo)
                    _items.Add("TransactionSalesItemID", _transactionSalesItemID)
                    _items.Add("VoidedTransactionSalesItemId", _voidedTransactionSalesItemId)
                End If
                ' Returns the cached dictionary itself, so an edit a caller makes to it is not
                ' written back to the fields and lasts only until the next property change.
                Return (_items)
            End Get
        End Property

#End Region

#Region " Public Shared Methods "
        ''' <summary>
        ''' Returns one shared instance; every caller gets the same object, so a property set on it
        ''' is seen by all later callers.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As TransactionSalesItemVoid
            Get
                If _empty Is Nothing Then
                    ' The instance is stored in _empty before its values are set, and the
                    ' sentinels go through the setters, which raise change notifications for each
                    ' field that moves from zero to MinValue but not for the nullable ones that
                    ' stay Nothing.
                    _empty = New TransactionSalesItemVoid()
                    With _empty
                        .TransactionSalesItemVoidID = CType(Nothing, Integer?)
                        .TransactionSummaryID = Long.MinValue
                        .SalesItemID = Long.MinValue
                        .VoidTypeID = Short.MinValue
                        .Amount = Decimal.MinValue
                        .Quantity = Double.MinValue
                        .SequenceNo = CType(Nothing, Integer?)
                        .TransactionSalesItemID = CType(Nothing, Long?)
                        .VoidedTransactionSalesItemId = CType(Nothing, Long?)
                    End With
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on each call using reflection; the names must match declared
        ''' properties because Type.GetProperty returns Nothing for an unknown name.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim _propertyList As New PropertyInfoCollection()
            Dim type As Type = GetType(TransactionSalesItemVoid)
            _propertyList.Add(type.GetProperty("TransactionSalesItemVoidID"))
            _propertyList.Add(type.GetProperty("TransactionSummaryID"))
            _propertyList.Add(type.GetProperty("SalesItemID"))
            _propertyList.Add(type.GetProperty("VoidTypeID"))
            _propertyList.Add(type.GetProperty("Amount"))
            _propertyList.Add(type.GetProperty("Quantity"))
            _propertyList.Add(type.GetProperty("SequenceNo"))
            _propertyList.Add(type.GetProperty("TransactionSalesItemID"))
            _propertyList.Add(type.GetProperty("VoidedTransactionSalesItemId"))
            Return (_propertyList)
        End Function

        ''' <summary>
        ''' Used by CreateReader to define the reader's columns, and returns the same set and order
        ''' as PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return (PropertyInformation())
        End Function

#End Region
    End Class


    ''' <summary>
    ''' Typed list of void entities that can be filled from a data reader and turned back into one.
    ''' </summary>
    <Serializable()> _
    Public Class TransactionSalesItemVoidList
        Inherits List(Of TransactionSalesItemVoid)

#Region " Constructors "
        Public Sub New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of TransactionSalesItemVoid))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Builds one entity per row until Read returns False; a reader with no rows yields an
        ''' empty list.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            While reader.Read()
                ' False keeps the entity constructor from closing the reader, which would end the
                ' loop after the first row.
                Me.Add(New TransactionSalesItemVoid(reader, False))
            End While
            ' Skips Close when the reader is already closed, and leaves it open when
            ' closeAfterRead is False so the caller keeps ownership of it.
            If reader.IsClosed = False Then
                If closeAfterRead = True Then
                    reader.Close()
                End If
            End If
        End Sub
#End Region

        ''' <summary>
        ''' Copies element references into a new List(Of EntityBase): the entities are shared with
        ''' this list, but adding to or removing from either list does not affect the other.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return (New List(Of EntityBase)(Me.ToArray()))
        End Function

        ''' <summary>
        ''' Wraps this list in a data reader whose columns come from ReaderPropertyInformation, in
        ''' that order.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionSalesItemVoid)
            Return (New MxBusinessObjectDataReader(Of TransactionSalesItemVoid)(Me, TransactionSalesItemVoid.ReaderPropertyInformation()))
        End Function

    End Class
End Namespace

' Holds one blanket order (three IDs, a start and end date, an amount and an external number) and
' a list type that fills itself from data reader rows. Values arrive through the property setters,
' the field-by-field constructor, a data reader row, a dictionary or a copy of another instance.
' Every setter drops the cached Items dictionary, so the next Items read rebuilds it from the
' current fields. The reader and dictionary constructors pass Long.MinValue, Decimal.MinValue and
' MxConstants.DATETIME_NULL as per-field defaults, and Empty uses the same values.
' BlanketOrderList reads rows one at a time, builds each order with closeAfterRead set to False,
' and closes the reader when the rows run out.
Imports RENVATEC.Utilities

<Serializable()> _
Public Class BlanketOrder
    Inherits MxBusinessObject

    Public Property BlanketOrderID As Long
        Get
            Return _blanketOrderID
        End Get
        Set(value As Long)
            _blanketOrderID = Value
            ' Dropping the cached Items dictionary makes the next Items read rebuild it, so it
            ' shows the new ID instead of a stale one; each of the other setters does the same for
            ' its own field.
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _blanketOrderID As Long

    Public Property EntityID As Long
        Get
            Return _entityID
        End Get
        Set(value As Long)
            _entityID = Value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _entityID As Long

    Public Property VendorID As Long
        Get
            Return _vendorID
        End Get
        Set(value As Long)
            _vendorID = Value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _vendorID As Long

    Public Property StartDate As System.DateTime
        Get
            Return _startDate
        End Get
        Set(value As System.DateTime)
            _startDate = Value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _startDate As System.DateTime

    Public Property EndDate As System.DateTime
        Get
            Return _endDate
        End Get
        Set(value As System.DateTime)
            _endDate = Value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _endDate As System.DateTime

    Public Property Amount As Decimal
        Get
            Return _amount
        End Get
        Set(value As Decimal)
            _amount = Value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _amount As Decimal

    Public Property ExternalNo As String
        Get
            Return _externalNo
        End Get
        Set(value As String)
            _externalNo = Value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _externalNo As String

    ''' <summary>
    ''' Creates a new instance of BlanketOrder using no default values.
    ''' </summary>
    ''' <remarks>
    ''' <example>
    ''' Any of the properties can be set using the object initializer syntax.
    ''' <code>
    ''' Dim newBlanketOrder As New BlanketOrder() With {.BlanketOrderID = value, .EntityID = value, .VendorID = value, .StartDate = value, .EndDate = value, .Amount = value, .ExternalNo = value}
    ''' </code>
    ''' </example>
    ''' </remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(
     ByVal blanketOrderID As Long,
     ByVal entityID As Long,
     ByVal vendorID As Long,
     ByVal startDate As System.DateTime,
     ByVal endDate As System.DateTime,
     ByVal amount As Decimal,
     ByVal externalNo As String)

        ' The fields are assigned directly rather than through the properties, so _items is never
        ' touched here; on a fresh instance it is still Nothing, and Items will build it on first
        ' read.
        Me.New()
        _blanketOrderID = blanketOrderID
        _entityID = entityID
        _vendorID = vendorID
        _startDate = startDate
        _endDate = endDate
        _amount = amount
        _externalNo = externalNo
    End Sub

    ''' <summary>
    ''' Only the row the reader is already on is read; Read is never called here, so the caller must
    ''' advance the reader to a row first. With the default closeAfterRead of True the reader is
    ''' closed after this one row, which is why BlanketOrderList passes False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me.New()
        _blanketOrderID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "BlanketOrderID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _vendorID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
        _startDate = MxDataUtility.TryGetValueFromReader(Of System.DateTime)(reader, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromReader(Of System.DateTime)(reader, "EndDate", MxConstants.DATETIME_NULL)
        _amount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Amount", Decimal.MinValue)
        ' The default for ExternalNo here is Nothing, while the dictionary constructor and Empty
        ' use String.Empty, so an absent external number comes out differently depending on the
        ' source.
        _externalNo = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ExternalNo", Nothing)
        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        Me.New()
        _blanketOrderID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "BlanketOrderID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _vendorID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
        _startDate = MxDataUtility.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        _amount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Amount", Decimal.MinValue)
        _externalNo = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ExternalNo", String.Empty)
    End Sub

    ''' <summary>
    ''' This constructor has no explicit Me.New(), so VB runs the parameterless MyBase.New()
    ''' implicitly. Each value goes through its property setter, which clears _items. A source of
    ''' Nothing throws NullReferenceException on the first line.
    ''' </summary>
    Public Sub New(ByVal source As BlanketOrder)
        Me.BlanketOrderID = source.BlanketOrderID
        Me.EntityID = source.EntityID
        Me.VendorID = source.VendorID
        Me.StartDate = source.StartDate
        Me.EndDate = source.EndDate
        Me.Amount = source.Amount
        Me.ExternalNo = source.ExternalNo
    End Sub

    ''' <summary>
    ''' Method allows access to the items of the object as a generic dictionary
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore>
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' The dictionary is built once and then reused until a setter clears it, so repeated
            ' reads return the same instance. Its keys match the names the dictionary constructor
            ' looks up, so an Items result can be passed back to New BlanketOrder(dictionary).
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                _items.Add("BlanketOrderID", _blanketOrderID)
                _items.Add("EntityID", _entityID)
                _items.Add("VendorID", _vendorID)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("Amount", _amount)
                _items.Add("ExternalNo", _externalNo)
            End If
            Return _items
        End Get
    End Property
    Private _items As Generic.Dictionary(Of String, Object)

    Public Shared ReadOnly Property Empty As BlanketOrder
        Get
            ' The instance is created on the first read and kept in a shared field. Every caller
            ' gets the same object, so setting a property on Empty changes it for all later
            ' callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New BlanketOrder()
                With emptyInstance
                    .BlanketOrderID = Long.MinValue
                    .EntityID = Long.MinValue
                    .VendorID = Long.MinValue
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .Amount = Decimal.MinValue
                    .ExternalNo = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private Shared _empty As BlanketOrder

End Class

<Serializable()> _
Public Class BlanketOrderList
    Inherits List(Of BlanketOrder)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        ' Each Read call moves to the next row and returns False after the last one. Passing False
        ' keeps the row constructor from closing the reader partway through the loop.
        While (reader.Read())

            MyBase.Add(New BlanketOrder(reader, False))
        End While
        ' The reader is closed after the last row unless it is already closed, so callers cannot
        ' read further result sets from it.
        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns a collection of generic MxBusinessObject objects based on the existing collection/list.
    ''' </summary>
    ''' <remarks>
    ''' Useful when an interface is used on a method rather than a type. This allows as generic list to be returned rather then the explicit list.
    ''' </remarks>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' ToArray copies the element references into a new list, so both lists share the same
        ' BlanketOrder objects, and a change to one object shows in both lists.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

End Class

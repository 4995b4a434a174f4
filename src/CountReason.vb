' Holds one count-reason row as four fields, filled from direct values, the current row of a data
' reader, or a dictionary keyed by the same names. Each property setter discards the cached Items
' dictionary, so the next read of Items rebuilds it from the current fields. Empty returns one
' shared instance whose integers are Int32.MinValue and whose text is String.Empty.
' CountReasonList reads a reader to its end, creating one CountReason per row, and then closes the
' reader.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> Public Class CountReason
    Inherits MxBusinessObject

    Private _countReasonID As Int32
    Public Property CountReasonID() As Int32
        Get
            Return _countReasonID
        End Get
        Set(ByVal value As Int32)
            _countReasonID = value
            ' Clearing the cache keeps Items in step with the fields; a setter that skipped this
            ' would leave Items reporting the old value.
            _items = Nothing
        End Set
    End Property

    Private _countReason As String
    Public Property CountReason() As String
        Get
            Return _countReason
        End Get
        Set(ByVal value As String)
            _countReason = value
            _items = Nothing
        End Set
    End Property

    Private _countGroupID As Int32
    Public Property CountGroupID() As Int32
        Get
            Return _countGroupID
        End Get
        Set(ByVal value As Int32)
            _countGroupID = value
            _items = Nothing
        End Set
    End Property

    Private _orderBy As Int32
    Public Property OrderBy() As Int32
        Get
            Return _orderBy
        End Get
        Set(ByVal value As Int32)
            _orderBy = value
            _items = Nothing
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(countReasonID As Int32, countReason As String, countGroupID As Int32, orderBy As Int32)
        _countReasonID = countReasonID
        _countReason = countReason
        _countGroupID = countGroupID
        _orderBy = orderBy
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on and never calls Read, so the caller must advance
    ''' the reader first. closeAfterRead defaults to True, which suits a single-row result; the list
    ''' passes False so it can keep reading.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _countReasonID = MxDataUtility.TryGetValueFromReader(reader, "CountReasonID", Int32.MinValue)
        _countReason = MxDataUtility.TryGetValueFromReader(reader, "CountReason", DirectCast(Nothing, String))
        _countGroupID = MxDataUtility.TryGetValueFromReader(reader, "CountGroupID", Int32.MinValue)
        _orderBy = MxDataUtility.TryGetValueFromReader(reader, "OrderBy", Int32.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    Sub New(ByVal dictionary As IDictionary)
        _countReasonID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CountReasonID", Int32.MinValue)
        ' The text default passed here is String.Empty, whereas the reader constructor passes
        ' Nothing for the same field.
        _countReason = MxDataUtility.TryGetValueFromDictionary(dictionary, "CountReason", String.Empty)
        _countGroupID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CountGroupID", Int32.MinValue)
        _orderBy = MxDataUtility.TryGetValueFromDictionary(dictionary, "OrderBy", Int32.MinValue)
    End Sub

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first read and kept until a setter clears it; callers share this one
            ' dictionary, so entries they change stay changed until the next setter call.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("CountReasonID", _countReasonID)
                _items.Add("CountReason", _countReason)
                _items.Add("CountGroupID", _countGroupID)
                _items.Add("OrderBy", _orderBy)
            End If

            Return _items
        End Get
    End Property

    Private Shared _empty As CountReason
    Public Shared ReadOnly Property Empty() As CountReason
        Get
            ' Created on first access and then held in a Shared field; every caller gets the same
            ' object, so changing its properties changes it for all of them.
            If _empty Is Nothing Then
                Dim emptyInstance As New CountReason
                With emptyInstance
                    .CountReasonID = Int32.MinValue
                    .CountReason = String.Empty
                    .CountGroupID = Int32.MinValue
                    .OrderBy = Int32.MinValue
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

End Class

<Serializable()> Public Class CountReasonList
    Inherits List(Of CountReason)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' An empty result set gives an empty list, and the reader still ends closed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()

        Do While reader.Read()
            MyBase.Add(New CountReason(reader, False))
        Loop

        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' ToArray yields a CountReason array that converts to MxBusinessObject elements through
        ' array covariance; the new list holds the same objects, not copies.
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class

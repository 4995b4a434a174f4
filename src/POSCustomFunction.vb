' Turns one custom POS function record, made of two Int64 identifiers plus a type and a name
' string, into a serializable business object. The object can be filled from the current data
' reader row, from a dictionary, or from explicit values. Items gives the values back as a
' name-keyed dictionary that is built lazily and discarded by every setter. POSCustomFunctionList
' calls the reader constructor once per row with closing turned off, then closes the reader
' itself.
Imports RENVATEC.Utilities

<Serializable()> _
Public Class POSCustomFunction
	Inherits MxBusinessObject

    Private _pOSCustomFunctionID As Int64
    Private _pollPOSID As Int64
    Private _functionType As String
    Private _functionName As String

#Region " Constructors "
    Public Sub New()
    End Sub

    Public Sub New(ByVal pOSCustomFunctionID As Int64, ByVal pollPOSID As Int64, ByVal functionType As String, _
      ByVal functionName As String)
        _pOSCustomFunctionID = pOSCustomFunctionID
        _pollPOSID = pollPOSID
        _functionType = functionType
        _functionName = functionName
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already positioned on. closeAfterRead defaults to True, so
    ''' a lone call closes the reader, and a caller reading several rows must pass False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal Optional closeAfterRead As Boolean = True)
        _pOSCustomFunctionID = MxDataUtility.TryGetValueFromReader(reader, "POSCustomFunctionID", Int64.MinValue)
        _pollPOSID = MxDataUtility.TryGetValueFromReader(reader, "PollPOSID", Int64.MinValue)
        ' The string columns pass Nothing as the last argument, while the dictionary constructor
        ' and Empty use String.Empty, so the two sources can leave these fields differently set.
        _functionType = MxDataUtility.TryGetValueFromReader(reader, "FunctionType", DirectCast(Nothing, String))
        _functionName = MxDataUtility.TryGetValueFromReader(reader, "FunctionName", DirectCast(Nothing, String))

        If closeAfterRead = True Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _pOSCustomFunctionID = MxDataUtility.TryGetValueFromDictionary(dictionary, "POSCustomFunctionID", Int64.MinValue)
        _pollPOSID = MxDataUtility.TryGetValueFromDictionary(dictionary, "PollPOSID", Int64.MinValue)
        _functionType = MxDataUtility.TryGetValueFromDictionary(dictionary, "FunctionType", String.Empty)
        _functionName = MxDataUtility.TryGetValueFromDictionary(dictionary, "FunctionName", String.Empty)
    End Sub
#End Region

#Region " Public Properties "
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Built from the fields on first access and then kept. Each setter sets _items to
            ' Nothing so the next read rebuilds the dictionary from current values.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("POSCustomFunctionID", _pOSCustomFunctionID)
                _items.Add("PollPOSID", _pollPOSID)
                _items.Add("FunctionType", _functionType)
                _items.Add("FunctionName", _functionName)
            End If

            Return _items
        End Get
    End Property

    Public Property POSCustomFunctionID() As Int64
        Get
            Return _pOSCustomFunctionID
        End Get

        Set(ByVal value As Int64)
            _pOSCustomFunctionID = value
            _items = Nothing
        End Set
    End Property

    Public Property PollPOSID() As Int64
        Get
            Return _pollPOSID
        End Get

        Set(ByVal value As Int64)
            _pollPOSID = value
            _items = Nothing
        End Set
    End Property

    Public Property FunctionType() As String
        Get
            Return _functionType
        End Get

        Set(ByVal value As String)
            _functionType = value
            _items = Nothing
        End Set
    End Property

    Public Property FunctionName() As String
        Get
            Return _functionName
        End Get

        Set(ByVal value As String)
            _functionName = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Static Methods "
    Private Shared _empty As POSCustomFunction
    ''' <summary>
    ''' Creates one shared instance on first use and returns it on every call afterwards, so
    ''' assigning its properties changes it for all later callers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As POSCustomFunction
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New POSCustomFunction
                With emptyInstance
                    .POSCustomFunctionID = Int64.MinValue
                    .PollPOSID = Int64.MinValue
                    .FunctionType = String.Empty
                    .FunctionName = String.Empty
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
#End Region

#Region " Private Members "
    Private _items As Generic.Dictionary(Of String, Object)
#End Region
End Class

<Serializable()> _
Public Class POSCustomFunctionList
	Inherits Generic.List(Of POSCustomFunction)

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        Dim closeAfterRead As Boolean = False
        ' Each row becomes one item, and passing False keeps the reader open for the next Read. A
        ' result with no rows leaves the list empty.
        While reader.Read
            MyBase.Add(New POSCustomFunction(reader, closeAfterRead))
        End While

        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

#End Region

#Region " ToBusinessObjectList "
    Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
        ' The new list holds the same item objects typed as the base class, but adding to or
        ' removing from one list does not change the other.
        Return New Generic.List(Of MxBusinessObject)(Me.ToArray)
    End Function
#End Region

End Class

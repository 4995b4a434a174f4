' Holds six values for one transfer record: a record id, an employee id, a from and a to store
' number, and a start and an end date. Instances are filled from explicit arguments, from the
' current row of a data reader, from a dictionary or from another instance. Missing reader or
' dictionary values fall back to Integer.MinValue or MxConstants.DATETIME_NULL, the same sentinels
' the shared Empty instance uses. Items exposes the values as a name-keyed dictionary that is
' built lazily and cached, and every setter clears that cache so the next read reflects the
' change.
Imports RENVATEC.Utilities
Imports System.Xml.Serialization


<Serializable()> _
Public Class EmployeeTransfer
    Inherits MxBusinessObject

#Region "Fields - Private"
    Private _employeeTransferId As Integer
    Private _employeeId As Integer
    Private _fromStore As Integer
    Private _toStore As Integer
    Private _startDate As Date
    Private _endDate As Date

    Private Shared _empty As EmployeeTransfer
#End Region
    ''' <summary>
    ''' Cache behind Items, where Nothing means it must be rebuilt from the fields on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#Region "Properties - Public"
    Public Property EmployeeTransferId() As Integer
        Get
            Return _employeeTransferId
        End Get
        Set(ByVal value As Integer)
            _employeeTransferId = value
            ' Clearing the cache is what keeps Items in step with the fields, and every other
            ' setter does the same.
            _items = Nothing
        End Set
    End Property
    Public Property EmployeeId() As Integer
        Get
            Return _employeeId
        End Get
        Set(ByVal value As Integer)
            _employeeId = value
            _items = Nothing
        End Set
    End Property
    Public Property FromStore() As Integer
        Get
            Return _fromStore
        End Get
        Set(ByVal value As Integer)
            _fromStore = value
            _items = Nothing
        End Set
    End Property
    Public Property ToStore() As Integer
        Get
            Return _toStore
        End Get
        Set(ByVal value As Integer)
            _toStore = value
            _items = Nothing
        End Set
    End Property
    Public Property StartDate() As Date
        Get
            Return _startDate
        End Get
        Set(ByVal value As Date)
            _startDate = value
            _items = Nothing
        End Set
    End Property
    Public Property EndDate() As Date
        Get
            Return _endDate
        End Get
        Set(ByVal value As Date)
            _endDate = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region "Methods - Public"

#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its type default (0 for the integers), not at the Integer.MinValue
    ''' sentinels that Empty uses.
    ''' </summary>
    Sub New()

    End Sub
    ''' <summary>
    ''' Assigns the fields directly instead of through the setters; _items is still Nothing at this
    ''' point, so there is no cache to clear.
    ''' </summary>
    Sub New(ByVal employeeTransferId As Integer, ByVal employeeId As Integer, ByVal fromStore As Integer, ByVal toStore As Integer, ByVal startDate As Date, ByVal endDate As Date)
        _employeeTransferId = employeeTransferId
        _employeeId = employeeId
        _fromStore = fromStore
        _toStore = toStore
        _startDate = startDate
        _endDate = endDate
    End Sub
    ''' <summary>
    ''' Reads whatever row the reader is currently positioned on and does not call Read itself. With
    ''' closeAfterRead left at True the reader is closed afterwards, so pass False when looping over
    ''' several rows.
    ''' </summary>
    Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Each column is looked up by name with a fallback passed in: Integer.MinValue for the ids
        ' and store numbers, and MxConstants.DATETIME_NULL for the dates.
        _employeeTransferId = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "EmployeeTransferId", Integer.MinValue)
        _employeeId = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "EmployeeId", Integer.MinValue)
        _fromStore = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "FromStore", Integer.MinValue)
        _toStore = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ToStore", Integer.MinValue)
        _startDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "EndDate", MxConstants.DATETIME_NULL)
        If closeAfterRead = True Then reader.Close()
    End Sub
    ''' <summary>
    ''' Uses the same key names and fallbacks as the reader constructor, taken from dictionary
    ''' entries instead of columns.
    ''' </summary>
    Sub New(ByVal dictionary As IDictionary)
        _employeeTransferId = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "EmployeeTransferId", Integer.MinValue)
        _employeeId = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "EmployeeId", Integer.MinValue)
        _fromStore = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "FromStore", Integer.MinValue)
        _toStore = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ToStore", Integer.MinValue)
        _startDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
    End Sub
    ''' <summary>
    ''' Copies through the public setters, so the new instance starts with its own empty Items cache
    ''' rather than sharing the source's dictionary.
    ''' </summary>
    Sub New(ByVal source As EmployeeTransfer)
        EmployeeTransferId = source.EmployeeTransferId
        EmployeeId = source.EmployeeId
        FromStore = source.FromStore
        ToStore = source.ToStore
        StartDate = source.StartDate
        EndDate = source.EndDate
    End Sub
#End Region

#End Region

#Region "Methods - Friend"
    ''' <summary>
    ''' XmlIgnore keeps this computed view out of XML serialization. The dictionary is returned as
    ''' the same object until a setter clears it. Its values are boxed copies, so editing an entry
    ''' does not change the fields.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EmployeeTransferId", _employeeTransferId)
                _items.Add("EmployeeId", _employeeId)
                _items.Add("FromStore", _fromStore)
                _items.Add("ToStore", _toStore)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Builds one shared instance on first access, with every field at its sentinel, and returns
    ''' that same object on every later call. Because it is mutable, a change made through one
    ''' caller's reference is seen by all callers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As EmployeeTransfer
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New EmployeeTransfer
                With emptyInstance
                    .EmployeeTransferId = Integer.MinValue
                    .EmployeeId = Integer.MinValue
                    .FromStore = Integer.MinValue
                    .ToStore = Integer.MinValue
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

End Class

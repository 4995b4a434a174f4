' Holds one row of totals (entity, employee, employee and job names, fiscal year, period and a
' Double hour total) using the same construction and caching pattern as the shift record. Values
' come from arguments, from the current row of an IDataReader or from an IDictionary, each looked
' up under a key spelled like its property. The Items dictionary is rebuilt lazily after any
' setter clears it. TransactionManagerShiftTotalList reads a whole result set by creating one
' record per row, without letting any record close the shared reader.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionManagerShiftTotal
    Inherits MxBusinessObject

    Private _entityID As Long
    Private _employeeID As Long
    Private _employeeName As String
    Private _jobName As String
    Private _fiscalYear As String
    Private _periodNo As Integer
    ''' <summary>
    ''' Nothing here computes this total, so it holds whatever the source row or caller supplied,
    ''' with Double.MinValue as the reader and dictionary default.
    ''' </summary>
    Private _totalHourForWeek As Double
    Private Shared _empty As TransactionManagerShiftTotal
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    Public Property EntityID As Long
        Get
            Return _entityID
        End Get
        Set(value As Long)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    Public Property EmployeeID As Long
        Get
            Return _employeeID
        End Get
        Set(value As Long)
            _employeeID = value
            _items = Nothing
        End Set
    End Property

    Public Property EmployeeName As String
        Get
            Return _employeeName
        End Get
        Set(value As String)
            _employeeName = value
            _items = Nothing
        End Set
    End Property

    Public Property JobName As String
        Get
            Return _jobName
        End Get
        Set(value As String)
            _jobName = value
            _items = Nothing
        End Set
    End Property

    Public Property FiscalYear As String
        Get
            Return _fiscalYear
        End Get
        Set(value As String)
            _fiscalYear = value
            _items = Nothing
        End Set
    End Property

    Public Property PeriodNo As Integer
        Get
            Return _periodNo
        End Get
        Set(value As Integer)
            _periodNo = value
            _items = Nothing
        End Set
    End Property

    Public Property TotalHourForWeek As Double
        Get
            Return _totalHourForWeek
        End Get
        Set(value As Double)
            _totalHourForWeek = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Leaves the fields at CLR defaults (0 and Nothing), which differ from the markers Empty uses.
    ''' </summary>
    Public Sub New()
    End Sub


    Public Sub New(ByVal entityID As Long, ByVal employeeID As Long, ByVal employeeName As String, ByVal jobName As String, ByVal fiscalYear As String, ByVal periodNo As Integer, ByVal totalHourForWeek As Double)
        _entityID = entityID
        _employeeID = employeeID
        _employeeName = employeeName
        _jobName = jobName
        _fiscalYear = fiscalYear
        _periodNo = periodNo
        _totalHourForWeek = totalHourForWeek
    End Sub

    ''' <summary>
    ''' Reads the current row without calling Read. The three strings default to Nothing here but to
    ''' String.Empty in the dictionary constructor and in Empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _employeeID = MxDataUtility.TryGetValueFromReader(reader, "EmployeeID", Long.MinValue)
        _employeeName = MxDataUtility.TryGetValueFromReader(reader, "EmployeeName", DirectCast(Nothing, String))
        _jobName = MxDataUtility.TryGetValueFromReader(reader, "JobName", DirectCast(Nothing, String))
        _fiscalYear = MxDataUtility.TryGetValueFromReader(reader, "FiscalYear", DirectCast(Nothing, String))
        _periodNo = MxDataUtility.TryGetValueFromReader(reader, "PeriodNo", Integer.MinValue)
        _totalHourForWeek = MxDataUtility.TryGetValueFromReader(reader, "TotalHourForWeek", Double.MinValue)

        ' Pass False when reading several rows from one reader, as the list constructor does;
        ' otherwise the reader is closed after this row.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _employeeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EmployeeID", Long.MinValue)
        _employeeName = MxDataUtility.TryGetValueFromDictionary(dictionary, "EmployeeName", String.Empty)
        _jobName = MxDataUtility.TryGetValueFromDictionary(dictionary, "JobName", String.Empty)
        _fiscalYear = MxDataUtility.TryGetValueFromDictionary(dictionary, "FiscalYear", String.Empty)
        _periodNo = MxDataUtility.TryGetValueFromDictionary(dictionary, "PeriodNo", Integer.MinValue)
        _totalHourForWeek = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalHourForWeek", Double.MinValue)
    End Sub

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only while Nothing. Because each setter resets it, the seven entries reflect
            ' the last values set through properties.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("EmployeeID", _employeeID)
                _items.Add("EmployeeName", _employeeName)
                _items.Add("JobName", _jobName)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("PeriodNo", _periodNo)
                _items.Add("TotalHourForWeek", _totalHourForWeek)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Lazily created shared instance with every field at its marker value. Since it is mutable and
    ''' shared, any change made to it is seen by all callers.
    ''' </summary>
    Public Shared ReadOnly Property Empty As TransactionManagerShiftTotal
        Get
            If _empty Is Nothing Then
                _empty = New TransactionManagerShiftTotal With {
                    .EntityID = Long.MinValue,
                    .EmployeeID = Long.MinValue,
                    .EmployeeName = String.Empty,
                    .JobName = String.Empty,
                    .FiscalYear = String.Empty,
                    .PeriodNo = Integer.MinValue,
                    .TotalHourForWeek = Double.MinValue}
            End If
            Return _empty
        End Get
    End Property
End Class

<Serializable()> Public Class TransactionManagerShiftTotalList
    Inherits List(Of TransactionManagerShiftTotal)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Do While reader.Read()
            ' Passing False keeps each row's constructor from closing the reader before the loop
            ' reaches the next row.
            MyBase.Add(New TransactionManagerShiftTotal(reader, False))
        Loop
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns a new base-typed list that references the same record objects.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray())
    End Function
End Class

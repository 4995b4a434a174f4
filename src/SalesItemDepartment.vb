' Holds one sales item department record as eleven typed fields, filled from constructor
' arguments, from the current row of an IDataReader, or from an IDictionary keyed by column name.
' Each property setter clears the cached Items dictionary, so the next read of Items rebuilds it
' from the current field values. A missing numeric value is marked with the MinValue of its type,
' and the shared Empty instance uses the same markers. PropertyInformation lists the properties by
' reflection in a fixed order, and the list class passes that order to its data reader wrapper.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

'''<summary>
'''Business object class for SalesItemDepartment 
'''</summary>
<Serializable()> _
Public Class SalesItemDepartment
Inherits MxBusinessObject

''' <summary>
''' The backing fields carry the record's values. They are hidden from the debugger so only the
''' properties show, and each property setter below also resets _items.
''' </summary>
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _salesItemDeptID As Long
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _salesItemDept As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _description As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _applyGST As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _performSummary As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _summaryID As Long
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _sortCode As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _status As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _salesItemReportDept As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _kPICategoryID As Long
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _splitByInOut As Integer

Public Overridable Property SalesItemDeptID As Long
    Get
        Return _salesItemDeptID
    End Get
    Set(ByVal value As Long)
        _salesItemDeptID = value
        ' Clearing the cache keeps Items in step with the fields. If a setter skipped this, Items
        ' would go on reporting the old value: after SortCode is changed from 3 to 5, Items would
        ' still show 3.
        _items = Nothing
    End Set
End Property

Public Overridable Property SalesItemDept As String
    Get
        Return _salesItemDept
    End Get
    Set(ByVal value As String)
        _salesItemDept = value
        _items = Nothing
    End Set
End Property

Public Overridable Property Description As String
    Get
        Return _description
    End Get
    Set(ByVal value As String)
        _description = value
        _items = Nothing
    End Set
End Property

Public Overridable Property ApplyGST As Integer
    Get
        Return _applyGST
    End Get
    Set(ByVal value As Integer)
        _applyGST = value
        _items = Nothing
    End Set
End Property

Public Overridable Property PerformSummary As Integer
    Get
        Return _performSummary
    End Get
    Set(ByVal value As Integer)
        _performSummary = value
        _items = Nothing
    End Set
End Property

Public Overridable Property SummaryID As Long
    Get
        Return _summaryID
    End Get
    Set(ByVal value As Long)
        _summaryID = value
        _items = Nothing
    End Set
End Property

Public Overridable Property SortCode As Integer
    Get
        Return _sortCode
    End Get
    Set(ByVal value As Integer)
        _sortCode = value
        _items = Nothing
    End Set
End Property

Public Overridable Property Status As Integer
    Get
        Return _status
    End Get
    Set(ByVal value As Integer)
        _status = value
        _items = Nothing
    End Set
End Property

Public Overridable Property SalesItemReportDept As String
    Get
        Return _salesItemReportDept
    End Get
    Set(ByVal value As String)
        _salesItemReportDept = value
        _items = Nothing
    End Set
End Property

Public Overridable Property KPICategoryID As Long
    Get
        Return _kPICategoryID
    End Get
    Set(ByVal value As Long)
        _kPICategoryID = value
        _items = Nothing
    End Set
End Property

Public Overridable Property SplitByInOut As Integer
    Get
        Return _splitByInOut
    End Get
    Set(ByVal value As Integer)
        _splitByInOut = value
        _items = Nothing
    End Set
End Property

''' <summary>
''' Default constructor 
''' </summary>
Public Sub New()
   MyBase.New()
End Sub

''' <summary>
''' Constructor for class SalesItemDepartment 
''' </summary>
Public Sub New( ByVal salesItemDeptID As Long,  ByVal salesItemDept As String,  ByVal description As String,  ByVal applyGST As Integer,  ByVal performSummary As Integer,  ByVal summaryID As Long,  ByVal sortCode As Integer,  ByVal status As Integer,  ByVal salesItemReportDept As String,  ByVal kPICategoryID As Long,  ByVal splitByInOut As Integer)
   MyBase.New()
   _salesItemDeptID = salesItemDeptID
   _salesItemDept = salesItemDept
   _description = description
   _applyGST = applyGST
   _performSummary = performSummary
   _summaryID = summaryID
   _sortCode = sortCode
   _status = status
   _salesItemReportDept = salesItemReportDept
   _kPICategoryID = kPICategoryID
   _splitByInOut = splitByInOut
End Sub

''' <summary>
''' Constructor for class SalesItemDepartment 
''' </summary>
Public Sub New(reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
   ' This reads the reader's current row without calling Read, so the caller must position the
   ' reader first. The third argument is the value used when the helper cannot supply the column:
   ' Long.MinValue for ids and Integer.MinValue for integers.
   _salesItemDeptID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SalesItemDeptID", Long.MinValue)
   ' String columns fall back to Nothing here, while the dictionary constructor and Empty use
   ' String.Empty, so code that compares these strings must handle both.
   _salesItemDept = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemDept", CType(Nothing, String))
   _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", CType(Nothing, String))
   _applyGST = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ApplyGST", Integer.MinValue)
   _performSummary = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PerformSummary", Integer.MinValue)
   _summaryID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SummaryID", Long.MinValue)
   _sortCode = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "SortCode", Integer.MinValue)
   _status = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Status", Integer.MinValue)
   _salesItemReportDept = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemReportDept", CType(Nothing, String))
   _kPICategoryID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "KPICategoryID", Long.MinValue)
   _splitByInOut = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "SplitByInOut", Integer.MinValue)
   ' Closing is optional so that a list can build many objects from one reader.
   ' SalesItemDepartmentList passes False and closes the reader itself.
   If closeAfterRead Then reader.Close()
End Sub

''' <summary>
''' Constructor for class SalesItemDepartment 
''' </summary>
Public Sub New(dictionary As IDictionary)
   ' Each key matches the column name used by the reader constructor. An absent entry takes the
   ' MinValue marker, and a string takes String.Empty rather than Nothing.
   _salesItemDeptID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemDeptID", Long.MinValue)
   _salesItemDept = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemDept", String.Empty)
   _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
   _applyGST = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ApplyGST", Integer.MinValue)
   _performSummary = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PerformSummary", Integer.MinValue)
   _summaryID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SummaryID", Long.MinValue)
   _sortCode = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "SortCode", Integer.MinValue)
   _status = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Status", Integer.MinValue)
   _salesItemReportDept = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemReportDept", String.Empty)
   _kPICategoryID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "KPICategoryID", Long.MinValue)
   _splitByInOut = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "SplitByInOut", Integer.MinValue)
End Sub
''' <summary>
''' Items is left out of XML serialization because it only mirrors the fields.
''' </summary>
<XmlIgnore()>
Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
    Get
        ' The dictionary is built lazily and cached, and the same object is returned on each read
        ' until a setter clears it. Edits a caller makes to it therefore stay until then, but they
        ' never reach the fields. Values are taken from the fields at build time.
        If _items Is Nothing Then
            _items = New System.Collections.Generic.Dictionary(Of String, Object)
            ' Add throws on a repeated key, so every key here must stay distinct. The names match
            ' the column names used by the constructors.
            _items.Add("SalesItemDeptID", _salesItemDeptID)
            _items.Add("SalesItemDept", _salesItemDept)
            _items.Add("Description", _description)
            _items.Add("ApplyGST", _applyGST)
            _items.Add("PerformSummary", _performSummary)
            _items.Add("SummaryID", _summaryID)
            _items.Add("SortCode", _sortCode)
            _items.Add("Status", _status)
            _items.Add("SalesItemReportDept", _salesItemReportDept)
            _items.Add("KPICategoryID", _kPICategoryID)
            _items.Add("SplitByInOut", _splitByInOut)
        End If
        Return _items
    End Get
End Property

Private _items As System.Collections.Generic.Dictionary(Of String, Object)

Public Shared ReadOnly Property Empty As SalesItemDepartment
    Get
        ' The instance is created on first use and then shared by every caller, so changing a
        ' property on the returned object changes what every later call to Empty returns.
        If _empty Is Nothing Then
            Dim emptyInstance As New SalesItemDepartment()
            With emptyInstance
                ' Setting the values through the properties rather than the fields also clears
                ' _items on each call. The values are the same markers the constructors use for
                ' missing data.
                .SalesItemDeptID = Long.MinValue
                .SalesItemDept = String.Empty
                .Description = String.Empty
                .ApplyGST = Integer.MinValue
                .PerformSummary = Integer.MinValue
                .SummaryID = Long.MinValue
                .SortCode = Integer.MinValue
                .Status = Integer.MinValue
                .SalesItemReportDept = String.Empty
                .KPICategoryID = Long.MinValue
                .SplitByInOut = Integer.MinValue
            End With
            _empty = emptyInstance
        End If
        Return _empty
    End Get
End Property

<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private Shared _empty As SalesItemDepartment

''' <summary>
''' Each property is looked up by name with reflection, in declaration order. GetProperty returns
''' Nothing for an unknown name, so a renamed property must also be renamed in this list of strings.
''' </summary>
Public Shared Function PropertyInformation() As PropertyInfoCollection

    Dim col as New PropertyInfoCollection
    Dim t as Type = GetType(SalesItemDepartment)
    
    col.Add(t.GetProperty("SalesItemDeptID"))
    col.Add(t.GetProperty("SalesItemDept"))
    col.Add(t.GetProperty("Description"))
    col.Add(t.GetProperty("ApplyGST"))
    col.Add(t.GetProperty("PerformSummary"))
    col.Add(t.GetProperty("SummaryID"))
    col.Add(t.GetProperty("SortCode"))
    col.Add(t.GetProperty("Status"))
    col.Add(t.GetProperty("SalesItemReportDept"))
    col.Add(t.GetProperty("KPICategoryID"))
    col.Add(t.GetProperty("SplitByInOut"))
    return col
End Function

''' <summary>
''' This gives the same collection as PropertyInformation. CreateReader in SalesItemDepartmentList
''' passes it to the data reader wrapper to describe the columns.
''' </summary>
Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
End Function

End Class

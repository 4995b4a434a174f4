' Holds one control-info record as a business object, along with a list type that loads many of
' them from a data reader. As in the task class, each setter writes its field and drops the Items
' cache, Items rebuilds lazily from the fields, and Empty is a shared instance made up of
' MinValue, String.Empty and zero values. Instances come from explicit values, from the reader's
' current row, or from an IDictionary. NameForDDL joins the system code and the text into one
' display string. ControlInfoList closes the reader after its loop and offers no way to keep it
' open.
Option Explicit On

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common

<Serializable()> _
Public Class ControlInfo
    Inherits MxBusinessObject


#Region " Autogen Properties "

    ''' <summary>
    ''' Hidden from the debugger's variable windows, as is every backing field below.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _controlInfoID As Int64
    ''' <summary>
    ''' Unlike the task class, these properties are not Overridable, so every write goes through
    ''' this setter and its cache reset.
    ''' </summary>
    Public Property ControlInfoID() As Int64
        Get
            Return _controlInfoID
        End Get
        Set(ByVal Value As Int64)
            _controlInfoID = Value
            ' Drops the Items snapshot so the next read reflects this value; each setter below
            ' does the same.
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _controlInfo As String
    Public Property ControlInfo() As String
        Get
            Return _controlInfo
        End Get
        Set(ByVal Value As String)
            _controlInfo = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _controlInfoSystemCode As String
    Public Property ControlInfoSystemCode() As String
        Get
            Return _controlInfoSystemCode
        End Get
        Set(ByVal Value As String)
            _controlInfoSystemCode = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sortOrder As Int32
    Public Property SortOrder() As Int32
        Get
            Return _sortOrder
        End Get
        Set(ByVal Value As Int32)
            _sortOrder = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inCashup As Int32
    ''' <summary>
    ''' Stored as an Int32; the shown code puts no range on it, and Int32.MinValue is both its
    ''' fallback and its Empty value.
    ''' </summary>
    Public Property InCashup() As Int32
        Get
            Return _inCashup
        End Get
        Set(ByVal Value As Int32)
            _inCashup = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inKPISnapshot As Int32
    Public Property InKPISnapshot() As Int32
        Get
            Return _inKPISnapshot
        End Get
        Set(ByVal Value As Int32)
            _inKPISnapshot = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _gLAccountNo As String
    Public Property GLAccountNo() As String
        Get
            Return _gLAccountNo
        End Get
        Set(ByVal Value As String)
            _gLAccountNo = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _includeUnpaidItem As Int32
    Public Property IncludeUnpaidItem() As Int32
        Get
            Return _includeUnpaidItem
        End Get
        Set(ByVal Value As Int32)
            _includeUnpaidItem = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportGroup As String
    Public Property ReportGroup() As String
        Get
            Return _reportGroup
        End Get
        Set(ByVal Value As String)
            _reportGroup = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _manualControl As Byte
    ''' <summary>
    ''' A Byte whose fallback and Empty value is Nothing, which for Byte is 0, so a missing value
    ''' cannot be told apart from a stored 0.
    ''' </summary>
    Public Property ManualControl() As Byte
        Get
            Return _manualControl
        End Get
        Set(ByVal Value As Byte)
            _manualControl = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _useOtherInfo As Byte
    Public Property UseOtherInfo() As Byte
        Get
            Return _useOtherInfo
        End Get
        Set(ByVal Value As Byte)
            _useOtherInfo = Value
            _items = Nothing
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Empty Constructor
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Full Constructor
    ''' </summary>
    Public Sub New(ByVal controlInfoID As Int64, ByVal controlInfo As String, ByVal controlInfoSystemCode As String, ByVal sortOrder As Int32, ByVal inCashup As Int32, ByVal inKPISnapshot As Int32, ByVal gLAccountNo As String, ByVal includeUnpaidItem As Int32, ByVal reportGroup As String, ByVal manualControl As Byte, ByVal useOtherInfo As Byte)
        _controlInfoID = controlInfoID
        _controlInfo = controlInfo
        _controlInfoSystemCode = controlInfoSystemCode
        _sortOrder = sortOrder
        _inCashup = inCashup
        _inKPISnapshot = inKPISnapshot
        _gLAccountNo = gLAccountNo
        _includeUnpaidItem = includeUnpaidItem
        _reportGroup = reportGroup
        _manualControl = manualControl
        _useOtherInfo = useOtherInfo
    End Sub

    ''' <summary>
    ''' DataReader Constructor
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads the row the reader is already on. Int64.MinValue is the fallback for the Int64 ID,
        ' and Int32.MinValue the fallback for the Int32 fields below.
        _controlInfoID = MxDataUtility.TryGetValueFromReader(reader, "ControlInfoID", Int64.MinValue)
        ' Strings fall back to Nothing here, but to String.Empty in the dictionary constructor and
        ' in Empty.
        _controlInfo = MxDataUtility.TryGetValueFromReader(reader, "ControlInfo", CType(Nothing, String))
        _controlInfoSystemCode = MxDataUtility.TryGetValueFromReader(reader, "ControlInfoSystemCode", CType(Nothing, String))
        _sortOrder = MxDataUtility.TryGetValueFromReader(reader, "SortOrder", Int32.MinValue)
        _inCashup = MxDataUtility.TryGetValueFromReader(reader, "InCashup", Int32.MinValue)
        _inKPISnapshot = MxDataUtility.TryGetValueFromReader(reader, "InKPISnapshot", Int32.MinValue)
        _gLAccountNo = MxDataUtility.TryGetValueFromReader(reader, "GLAccountNo", CType(Nothing, String))
        _includeUnpaidItem = MxDataUtility.TryGetValueFromReader(reader, "IncludeUnpaidItem", Int32.MinValue)
        _reportGroup = MxDataUtility.TryGetValueFromReader(reader, "ReportGroup", CType(Nothing, String))
        ' CType(Nothing, Byte) evaluates to 0.
        _manualControl = MxDataUtility.TryGetValueFromReader(reader, "ManualControl", CType(Nothing, Byte))
        _useOtherInfo = MxDataUtility.TryGetValueFromReader(reader, "UseOtherInfo", CType(Nothing, Byte))

        ' ControlInfoList passes False so the reader stays open for the next row.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Dictionary Constructor
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Same numeric and Byte fallbacks as the reader constructor, with String.Empty for the
        ' text fields.
        _controlInfoID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ControlInfoID", Int64.MinValue)
        _controlInfo = MxDataUtility.TryGetValueFromDictionary(dictionary, "ControlInfo", String.Empty)
        _controlInfoSystemCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ControlInfoSystemCode", String.Empty)
        _sortOrder = MxDataUtility.TryGetValueFromDictionary(dictionary, "SortOrder", Int32.MinValue)
        _inCashup = MxDataUtility.TryGetValueFromDictionary(dictionary, "InCashup", Int32.MinValue)
        _inKPISnapshot = MxDataUtility.TryGetValueFromDictionary(dictionary, "InKPISnapshot", Int32.MinValue)
        _gLAccountNo = MxDataUtility.TryGetValueFromDictionary(dictionary, "GLAccountNo", String.Empty)
        _includeUnpaidItem = MxDataUtility.TryGetValueFromDictionary(dictionary, "IncludeUnpaidItem", Int32.MinValue)
        _reportGroup = MxDataUtility.TryGetValueFromDictionary(dictionary, "ReportGroup", String.Empty)
        _manualControl = MxDataUtility.TryGetValueFromDictionary(dictionary, "ManualControl", CType(Nothing, Byte))
        _useOtherInfo = MxDataUtility.TryGetValueFromDictionary(dictionary, "UseOtherInfo", CType(Nothing, Byte))
    End Sub

    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on the first read after construction or after any setter. It holds copies of
            ' the field values taken then, so edits to the dictionary do not reach the fields.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("ControlInfoID", _controlInfoID)
                _items.Add("ControlInfo", _controlInfo)
                _items.Add("ControlInfoSystemCode", _controlInfoSystemCode)
                _items.Add("SortOrder", _sortOrder)
                _items.Add("InCashup", _inCashup)
                _items.Add("InKPISnapshot", _inKPISnapshot)
                _items.Add("GLAccountNo", _gLAccountNo)
                _items.Add("IncludeUnpaidItem", _includeUnpaidItem)
                _items.Add("ReportGroup", _reportGroup)
                _items.Add("ManualControl", _manualControl)
                _items.Add("UseOtherInfo", _useOtherInfo)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ControlInfo
    ''' <summary>
    ''' Created once and shared by every caller; setting a property on it changes it for all of
    ''' them.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ControlInfo
        Get
            If (_empty Is Nothing) Then
                Dim emptyInstance As New ControlInfo()
                With emptyInstance
                    .ControlInfoID = Int64.MinValue
                    .ControlInfo = String.Empty
                    .ControlInfoSystemCode = String.Empty
                    .SortOrder = Int32.MinValue
                    .InCashup = Int32.MinValue
                    .InKPISnapshot = Int32.MinValue
                    .GLAccountNo = String.Empty
                    .IncludeUnpaidItem = Int32.MinValue
                    .ReportGroup = String.Empty
                    ' Assigning Nothing to a Byte property stores 0.
                    .ManualControl = Nothing
                    .UseOtherInfo = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Poplulate a PropertyInfoCollection used by reader for this Domain Class
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Builds a new collection on each call, adding the properties by name in a fixed order.
        Dim propertyInfos As New PropertyInfoCollection()
        Dim thisType As Type = GetType(ControlInfo)

        ' GetProperty matches the name string, so renaming a property without updating this text
        ' yields a Nothing entry.
        propertyInfos.Add(thisType.GetProperty("ControlInfoID"))
        propertyInfos.Add(thisType.GetProperty("ControlInfo"))
        propertyInfos.Add(thisType.GetProperty("ControlInfoSystemCode"))
        propertyInfos.Add(thisType.GetProperty("SortOrder"))
        propertyInfos.Add(thisType.GetProperty("InCashup"))
        propertyInfos.Add(thisType.GetProperty("InKPISnapshot"))
        propertyInfos.Add(thisType.GetProperty("GLAccountNo"))
        propertyInfos.Add(thisType.GetProperty("IncludeUnpaidItem"))
        propertyInfos.Add(thisType.GetProperty("ReportGroup"))
        propertyInfos.Add(thisType.GetProperty("ManualControl"))
        propertyInfos.Add(thisType.GetProperty("UseOtherInfo"))

        Return propertyInfos
    End Function

    ''' <summary>
    ''' For example, a system code of "CASH" and text of "Float" give "CASH - Float". VB's &amp;
    ''' operator treats a Nothing string as empty, so two Nothing parts give " - ". The property is
    ''' not in Items or PropertyInformation.
    ''' </summary>
    Public ReadOnly Property NameForDDL() As String
        Get
            Return Me.ControlInfoSystemCode & " - " & Me.ControlInfo
        End Get
    End Property

End Class

<Serializable()> _
Public Class ControlInfoList
    Inherits List(Of ControlInfo)

#Region " Event Processing "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Starts from the reader's current position; passing False keeps each item from closing
        ' the reader mid-loop.
        Do While reader.Read
            MyBase.Add(New ControlInfo(reader, False))
        Loop

        ' Closes the reader after the last row unless it is already closed; this constructor has
        ' no parameter to keep it open.
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Contert this IList into an IList of MxBusinessObject
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' It is necessary to perform this conversion before adding items to a DomainEventArgs object due to 
    ''' the way Generics work.
    ''' </remarks>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Array covariance lets the ControlInfo array stand in as MxBusinessObject items; the new
        ' list shares the same objects.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ControlInfo)
        ' Passes PropertyInformation directly, since ControlInfo has no reader-specific alias for
        ' it.
        Return New MxBusinessObjectDataReader(Of ControlInfo)(Me, ControlInfo.PropertyInformation)
    End Function

#End Region

End Class

' Defines a number range record and a list of them, carrying the same eight values between data
' readers, dictionaries, copies and a cached name-to-value dictionary. Each value has a backing
' field and a property whose setter drops the cached Items dictionary, so the next Items read
' rebuilds it from the current fields. Instances come from the current row of an open IDataReader,
' from an IDictionary keyed by the property names, from another instance, or from the shared Empty
' instance holding MinValue markers. NumberRangeList fills itself from every row of a reader and
' can hand its contents back out as a reader described by PropertyInformation.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

#Region "NumberRange"
<Serializable()> _
Public Class NumberRange
    Inherits MxBusinessObject

    ''' <summary>
    ''' Lazily built snapshot of the field values keyed by property name; Nothing means not yet
    ''' built or out of date, and every property setter resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#Region "Properties"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _numberRangeID As Integer
    Public Property NumberRangeID() As Integer
        Get
            Return _numberRangeID
        End Get
        Set(ByVal value As Integer)
            _numberRangeID = value
            ' Clearing the cache keeps Items from reporting an old value: after NumberRangeID = 5,
            ' the next Items read rebuilds the dictionary and reports 5. Each setter below does
            ' the same.
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _numberRangeTypeID As Int16
    Public Property NumberRangeTypeID() As Int16
        Get
            Return _numberRangeTypeID
        End Get
        Set(ByVal value As Int16)
            _numberRangeTypeID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _numberRangeType As String
    Public Property NumberRangeType() As String
        Get
            Return _numberRangeType
        End Get
        Set(ByVal value As String)
            _numberRangeType = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _numberRangePrefix As String
    Public Property NumberRangePrefix() As String
        Get
            Return _numberRangePrefix
        End Get
        Set(ByVal value As String)
            _numberRangePrefix = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lowerLimit As Long
    Public Property LowerLimit() As Long
        Get
            Return _lowerLimit
        End Get
        Set(ByVal value As Long)
            _lowerLimit = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _upperLimit As Long
    Public Property UpperLimit() As Long
        Get
            Return _upperLimit
        End Get
        Set(ByVal value As Long)
            _upperLimit = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _currentValue As Long
    Public Property CurrentValue() As Long
        Get
            Return _currentValue
        End Get
        Set(ByVal value As Long)
            _currentValue = value
            _items = Nothing
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Leaves numbers at zero and strings at Nothing, unlike the MinValue and String.Empty values
    ''' that Empty assigns.
    ''' </summary>
    Sub New()
    End Sub

    Sub New(ByVal numberRangeID As Integer, _
                ByVal numberRangeTypeID As Int16, _
                ByVal numberRangeType As String, _
                ByVal description As String, _
                ByVal numberRangePrefix As String, _
                ByVal lowerLimit As Long, _
                ByVal upperLimit As Long, _
                ByVal currentValue As Long)
        ' Fields are set directly; _items is still Nothing at this point, so no cache reset is
        ' needed.
        _numberRangeID = numberRangeID
        _numberRangeTypeID = numberRangeTypeID
        _numberRangeType = numberRangeType
        _description = description
        _numberRangePrefix = numberRangePrefix
        _lowerLimit = lowerLimit
        _upperLimit = upperLimit
        _currentValue = currentValue
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already positioned on, so the caller must have called Read
    ''' first. With the default closeAfterRead of True the reader is closed afterwards, so a caller
    ''' looping over rows must pass False.
    ''' </summary>
    Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _numberRangeID = MxDataUtility.TryGetValueFromReader(reader, "NumberRangeID", Integer.MinValue)
        _numberRangeTypeID = MxDataUtility.TryGetValueFromReader(reader, "NumberRangeTypeID", Int16.MinValue)
        ' The string defaults passed here are Nothing, while the dictionary constructor and Empty
        ' pass String.Empty.
        _numberRangeType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NumberRangeType", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _numberRangePrefix = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NumberRangePrefix", Nothing)
        _lowerLimit = MxDataUtility.TryGetValueFromReader(reader, "LowerLimit", Long.MinValue)
        _upperLimit = MxDataUtility.TryGetValueFromReader(reader, "UpperLimit", Long.MinValue)
        _currentValue = MxDataUtility.TryGetValueFromReader(reader, "CurrentValue", Long.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Keys must match the property names exactly; each lookup is given the same MinValue or
    ''' String.Empty default that Empty uses.
    ''' </summary>
    Sub New(ByVal dictionary As IDictionary)
        _numberRangeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "NumberRangeID", Integer.MinValue)
        _numberRangeTypeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "NumberRangeTypeID", Int16.MinValue)
        _numberRangeType = MxDataUtility.TryGetValueFromDictionary(dictionary, "NumberRangeType", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _numberRangePrefix = MxDataUtility.TryGetValueFromDictionary(dictionary, "NumberRangePrefix", String.Empty)
        _lowerLimit = MxDataUtility.TryGetValueFromDictionary(dictionary, "LowerLimit", Long.MinValue)
        _upperLimit = MxDataUtility.TryGetValueFromDictionary(dictionary, "UpperLimit", Long.MinValue)
        _currentValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "CurrentValue", Long.MinValue)
    End Sub

    Sub New(ByVal source As NumberRange)
        ' Copies through the property setters, which also reset _items; the string values are
        ' shared references, which cannot change because String is immutable.
        NumberRangeID = source.NumberRangeID
        NumberRangeTypeID = source.NumberRangeTypeID
        NumberRangeType = source.NumberRangeType
        Description = source.Description
        NumberRangePrefix = source.NumberRangePrefix
        LowerLimit = source.LowerLimit
        UpperLimit = source.UpperLimit
        CurrentValue = source.CurrentValue
    End Sub

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only when construction or a setter has left it Nothing. Keys are added in
            ' the same order that PropertyInformation lists the properties.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("NumberRangeID", _numberRangeID)
                _items.Add("NumberRangeTypeID", _numberRangeTypeID)
                _items.Add("NumberRangeType", _numberRangeType)
                _items.Add("Description", _description)
                _items.Add("NumberRangePrefix", _numberRangePrefix)
                _items.Add("LowerLimit", _lowerLimit)
                _items.Add("UpperLimit", _upperLimit)
                _items.Add("CurrentValue", _currentValue)

            End If
            ' The cached dictionary itself is returned, so entries a caller changes stay in place
            ' until the next setter call clears the cache.
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As NumberRange
    ''' <summary>
    ''' Built on first access and then returned on every call, so all callers share one instance and
    ''' assigning a property on it changes what later callers see. Its MinValue numbers and empty
    ''' strings serve as no-value markers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As NumberRange
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New NumberRange

                With emptyInstance
                    .NumberRangeID = Integer.MinValue
                    .NumberRangeTypeID = Int16.MinValue
                    .NumberRangeType = String.Empty
                    .Description = String.Empty
                    .NumberRangePrefix = String.Empty
                    .LowerLimit = Long.MinValue
                    .UpperLimit = Long.MinValue
                    .CurrentValue = Long.MinValue

                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Shadows rather than overrides because the member is Shared, so callers must reach it through
    ''' NumberRange to get this list. Properties are found by reflection from their name strings, so
    ''' renaming a property without updating its string here makes GetProperty return Nothing for
    ''' it.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        Dim infoList As New PropertyInfoCollection
        With GetType(NumberRange)
            infoList.Add(.GetProperty("NumberRangeID"))
            infoList.Add(.GetProperty("NumberRangeTypeID"))
            infoList.Add(.GetProperty("NumberRangeType"))
            infoList.Add(.GetProperty("Description"))
            infoList.Add(.GetProperty("NumberRangePrefix"))
            infoList.Add(.GetProperty("LowerLimit"))
            infoList.Add(.GetProperty("UpperLimit"))
            infoList.Add(.GetProperty("CurrentValue"))
        End With
        Return infoList
    End Function

End Class

#End Region

<Serializable()> _
Public Class NumberRangeList
    Inherits List(Of NumberRange)

    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Passes False to each NumberRange so the reader stays open between rows; with the default
    ''' True it would be closed after the first row and the next Read would fail. The reader is
    ''' closed once all rows are consumed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        While reader.Read
            MyBase.Add(New NumberRange(reader, False))
        End While
        If Not reader.IsClosed Then reader.Close()
    End Sub

#Region "Conversions/Accessors"
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Array covariance lets the NumberRange array fill a List(Of MxBusinessObject); the new
        ' list holds the same object references, not copies.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of NumberRange)
        ' Columns of the returned reader are described by PropertyInformation, in the order it
        ' lists them.
        Return New MxBusinessObjectDataReader(Of NumberRange)(Me, NumberRange.PropertyInformation)
    End Function
#End Region
End Class

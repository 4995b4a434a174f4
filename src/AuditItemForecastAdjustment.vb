' Carries one audit entry for a forecast adjustment: an audit key, a start and end date, an
' adjustment category, a numeric value and a reason text. Entries come from a reader row, a
' dictionary or explicit values; each setter stores a value only when it differs, clears the
' cached Items dictionary and raises OnPropertyChanged. Items is rebuilt lazily from the fields,
' and Empty supplies one shared instance holding the default values used by the loading
' constructors. The companion list loads all remaining reader rows and can expose itself again as
' a reader over the properties from PropertyInformation.
Imports Brinofen.BusinessObjects.Projections
Imports Brinofen.Common.Core
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class AuditItemForecastAdjustment
    Inherits EntityBase

#Region " Class Member Declarations "
    ''' <summary>
    ''' Backing fields written directly by constructors; later changes go through the setters so the
    ''' Items cache is cleared.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _auditID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _startDate, _endDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _adjustmentType As AdjustmentCategoryType
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _adjustmentValue As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _reason As String
    ''' <summary>
    ''' Cached snapshot for Items; Nothing means it must be rebuilt on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)


    ''' <summary>
    ''' Shared metadata for the six fields, each name given twice with its CLR type, in the same
    ''' order as the fields and the Items keys.
    ''' </summary>
    Private Shared _fieldInfo() As FieldInformation = {New FieldInformation("AuditID", "AuditID", GetType(Int64)), _
        New FieldInformation("StartDate", "StartDate", GetType(DateTime)), _
        New FieldInformation("EndDate", "EndDate", GetType(DateTime)), _
        New FieldInformation("AdjustmentType", "AdjustmentType", GetType(AdjustmentCategoryType)), _
        New FieldInformation("AdjustmentValue", "AdjustmentValue", GetType(Double)), _
        New FieldInformation("Reason", "Reason", GetType(String))}
#End Region

#Region " Constructors "
#Region " Constructors:  Default "
    Public Sub New()
    End Sub
#End Region

#Region " Constructors:  Hydrating "
    ''' <summary>
    ''' Assigns the fields directly, so no change notification is raised and the Items cache is left
    ''' empty.
    ''' </summary>
    Public Sub New(ByVal auditID As Int64, ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal adjustmentType As AdjustmentCategoryType, ByVal adjustmentValue As Double, ByVal reason As String)
        _auditID = auditID
        _startDate = startDate
        _endDate = endDate
        _adjustmentType = adjustmentType
        _adjustmentValue = adjustmentValue
        _reason = reason
    End Sub

    ''' <summary>
    ''' Reads one entity from the current row and closes the reader afterwards.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' The reader must already be positioned on a row. Defaults passed per column are
    ''' Int64.MinValue for the key, MxConstants.DATETIME_NULL for both dates, the enum's zero value
    ''' for the category, Double.MinValue for the value and Nothing for the reason.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        _auditID = DataHelper.TryGetValueFromReader(reader, "AuditID", Int64.MinValue)
        _startDate = DataHelper.TryGetValueFromReader(reader, "StartDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _endDate = DataHelper.TryGetValueFromReader(reader, "EndDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _adjustmentType = DataHelper.TryGetValueFromReader(reader, "AdjustmentType", CType(0, AdjustmentCategoryType))
        _adjustmentValue = DataHelper.TryGetValueFromReader(reader, "AdjustmentValue", Double.MinValue)
        _reason = DataHelper.TryGetValueFromReader(Of String)(reader, "Reason", Nothing)
        ' Passing False keeps the reader open so the list constructor can continue reading rows.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Same defaults as the reader constructor except Reason, which falls to String.Empty here
    ''' instead of Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _auditID = DataHelper.TryGetValueFromDictionary(dictionary, "AuditID", Int64.MinValue)
        _startDate = DataHelper.TryGetValueFromDictionary(dictionary, "StartDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _endDate = DataHelper.TryGetValueFromDictionary(dictionary, "EndDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _adjustmentType = DataHelper.TryGetValueFromDictionary(dictionary, "AdjustmentType", CType(0, AdjustmentCategoryType))
        _adjustmentValue = DataHelper.TryGetValueFromDictionary(dictionary, "AdjustmentValue", Double.MinValue)
        _reason = DataHelper.TryGetValueFromDictionary(dictionary, "Reason", String.Empty)
    End Sub
#End Region

#End Region

#Region " Public Properties "
    Public Overridable Property AuditID() As Int64
        Get
            Return _auditID
        End Get
        Set(ByVal value As Int64)
            If Not _auditID.Equals(value) Then
                _auditID = value
                _items = Nothing
                OnPropertyChanged("AuditID")
            End If
        End Set
    End Property

    Public Overridable Property StartDate() As DateTime
        Get
            Return _startDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.Equals compares ticks only, so assigning the same instant with a different
            ' Kind is treated as no change and the old Kind is kept.
            If Not _startDate.Equals(value) Then
                _startDate = value
                _items = Nothing
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property

    Public Overridable Property EndDate() As DateTime
        Get
            Return _endDate
        End Get
        Set(ByVal value As DateTime)
            If Not _endDate.Equals(value) Then
                _endDate = value
                _items = Nothing
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property

    Public Overridable Property AdjustmentType() As AdjustmentCategoryType
        Get
            Return _adjustmentType
        End Get
        Set(ByVal value As AdjustmentCategoryType)
            ' Enum equality compares the underlying values, so assigning the current category
            ' again raises no event.
            If Not _adjustmentType.Equals(value) Then
                _adjustmentType = value
                _items = Nothing
                OnPropertyChanged("AdjustmentType")
            End If
        End Set
    End Property

    Public Overridable Property AdjustmentValue() As Double
        Get
            Return _adjustmentValue
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises the event
            ' only the first time.
            If Not _adjustmentValue.Equals(value) Then
                _adjustmentValue = value
                _items = Nothing
                OnPropertyChanged("AdjustmentValue")
            End If
        End Set
    End Property

    Public Overridable Property Reason() As String
        Get
            Return _reason
        End Get
        Set(ByVal value As String)
            ' Three cases count as a change: Nothing to text, text to different text, and text to
            ' Nothing; the short-circuit keeps Equals from being called on a Nothing field, and
            ' the comparison is case-sensitive.
            If (_reason Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _reason.Equals(value)) OrElse (value Is Nothing AndAlso _reason IsNot Nothing) Then
                _reason = value
                _items = Nothing
                OnPropertyChanged("Reason")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Excluded from XML output because it only repeats the property values.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Reuses the cached dictionary until a setter clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("AuditID", _auditID)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("AdjustmentType", _adjustmentType)
                _items.Add("AdjustmentValue", _adjustmentValue)
                _items.Add("Reason", _reason)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As AuditItemForecastAdjustment
    ''' <summary>
    ''' Built once and shared; every later call returns the same instance, so changes made to it are
    ''' visible to all callers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As AuditItemForecastAdjustment
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New AuditItemForecastAdjustment
                With emptyInstance
                    .AuditID = Int64.MinValue
                    .StartDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .EndDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    ' This equals a new instance's default, so the setter sees no change and
                    ' raises no event for this property.
                    .AdjustmentType = CType(0, AdjustmentCategoryType)
                    .AdjustmentValue = Double.MinValue
                    .Reason = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Hands out the shared array itself rather than a copy.
    ''' </summary>
    Public Shared ReadOnly Property FieldInfo() As FieldInformation()
        Get
            Return _fieldInfo
        End Get
    End Property

#End Region

#Region " Shared: Helper Methods "
    ''' <summary>
    ''' Resolves the six properties by name through reflection; a renamed property leaves a Nothing
    ''' entry unless its string here is updated.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim retColl As New RENVATEC.Utilities.PropertyInfoCollection
        Dim objType As System.Type = GetType(AuditItemForecastAdjustment)
        retColl.Add(objType.GetProperty("AuditID"))
        retColl.Add(objType.GetProperty("StartDate"))
        retColl.Add(objType.GetProperty("EndDate"))
        retColl.Add(objType.GetProperty("AdjustmentType"))
        retColl.Add(objType.GetProperty("AdjustmentValue"))
        retColl.Add(objType.GetProperty("Reason"))
        Return retColl
    End Function

    ''' <summary>
    ''' Supplies CreateReader with the same property set and order as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region
End Class

#Region " AuditItemForecastAdjustmentList "
''' <summary>
''' Typed list of forecast adjustment audit entries with reader-based loading and conversion
''' helpers.
''' </summary>
<Serializable()> _
Public Class AuditItemForecastAdjustmentList
    Inherits List(Of AuditItemForecastAdjustment)

#Region " Class Member Declarations "
#End Region

#Region " Constructors "
    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of AuditItemForecastAdjustment))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Builds one entity per remaining row; the Finally block closes the reader on success or
    ''' failure, but only when closeAfterRead is True and it is not already closed.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                Me.Add(New AuditItemForecastAdjustment(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub
#End Region

#Region " Public Properties "
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Returns a new list holding the same entity references, not copies.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Wraps this list in a reader whose columns follow ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of AuditItemForecastAdjustment)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of AuditItemForecastAdjustment)(Me, AuditItemForecastAdjustment.ReaderPropertyInformation)
    End Function
#End Region

End Class
#End Region

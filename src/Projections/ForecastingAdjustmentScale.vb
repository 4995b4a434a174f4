' Holds one forecasting adjustment scale record as a serializable business object: its ids, a date
' range, scale factors, reason, user group, item ids and display names. An instance can be built
' from a data reader row, from a dictionary keyed by property name, from another instance, or from
' a full argument list. Every property setter sets the lazily built Items dictionary back to
' Nothing, so the next Items read reflects current field values. The shared Empty instance and the
' two PropertyInformation lists use the same field order as the constructors. AddToAdjustmentInfo
' places this instance into an adjustment info's scale list, replacing any entry with the same
' scale id.
Imports System.Reflection
Imports Brinofen.Configuration
Imports Brinofen.Common
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.Projections

Namespace Projections
''' <summary>
''' Binary serialization writes every instance field unless it is marked otherwise, so the _items
''' cache and _entityIds travel with the object. XmlSerializer uses public read/write properties
''' only, which leaves out the read-only, XmlIgnore Items property.
''' </summary>
<Serializable()> _
Public Class ForecastingAdjustmentScale
    Inherits MxBusinessObject


#Region " Static Interface "

    ''' <summary>
    ''' This list is not part of Items, either PropertyInformation list, any constructor or the copy
    ''' constructor, so it starts as Nothing and is lost when an instance is rebuilt from a reader,
    ''' dictionary or source object.
    ''' </summary>
    Private _entityIds As List(Of Long)
    ''' <summary>
    ''' The setter stores the caller's list reference, so later Add or Remove calls through either
    ''' reference are seen by both. Unlike the record properties, this setter does not clear _items.
    ''' </summary>
    Public Property EntityIds As List(Of Long)
        Get
            Return _entityIds
        End Get
        Set(value As List(Of Long))
            _entityIds = value
        End Set
    End Property

    ''' <summary>
    ''' This field defaults to 0 and is outside Items and all constructors, so copies and rebuilt
    ''' instances always start at 0 here.
    ''' </summary>
    Private _excludeEntityId As Long
    Public Property ExcludeEntityId As Long
        Get
            Return _excludeEntityId
        End Get
        Set(value As Long)
            _excludeEntityId = value
        End Set
    End Property

    ''' <summary>
    ''' Removes every entry whose ForecastingAdjustmentScaleID equals this one, then appends this
    ''' instance. Afterwards exactly one entry carries that id, and it is at the end of the list.
    ''' For example, with [A(5), B(7)] in the list, adding C(5) leaves [B(7), C(5)]. Instances made
    ''' with the parameterless constructor all have id 0, so adding a second such instance removes
    ''' the first. A Nothing info throws at the first member access.
    ''' </summary>
    Public Sub AddToAdjustmentInfo(info As ForecastingAdjustmentInfo)
        ' The removal must come before Add. In the other order, the lambda would match and remove
        ' Me as well, leaving no entry for this id.
        info.ScaleAdjustments.RemoveAll(Function(x) x.ForecastingAdjustmentScaleID = Me.ForecastingAdjustmentScaleID)
        info.ScaleAdjustments.Add(Me)
    End Sub

#End Region

#Region " Properties "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _forecastingAdjustmentScaleID As Long
    ''' <summary>
    ''' The CA2214 suppression applies because the copy constructor assigns through these
    ''' overridable properties, so a subclass override runs before the subclass constructor body has
    ''' run.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property ForecastingAdjustmentScaleID() As Long
        Get
            Return _forecastingAdjustmentScaleID
        End Get
        Set(ByVal value As Long)
            _forecastingAdjustmentScaleID = value
            ' Dropping the cache is what keeps Items current. Without it, a caller that read Items
            ' before this assignment would get the old dictionary again. Every record setter below
            ' repeats this step for the same reason.
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _forecastingAdjustmentSalesItemScaleID As Long
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property ForecastingAdjustmentSalesItemScaleID() As Long
        Get
            Return _forecastingAdjustmentSalesItemScaleID
        End Get
        Set(ByVal value As Long)
            _forecastingAdjustmentSalesItemScaleID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _forecastingAdjustmentItemScaleID As Long
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property ForecastingAdjustmentItemScaleID() As Long
        Get
            Return _forecastingAdjustmentItemScaleID
        End Get
        Set(ByVal value As Long)
            _forecastingAdjustmentItemScaleID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startDateTime As Date
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property StartDateTime() As Date
        Get
            Return _startDateTime
        End Get
        Set(ByVal value As Date)
            _startDateTime = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endDateTime As Date
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property EndDateTime() As Date
        Get
            Return _endDateTime
        End Get
        Set(ByVal value As Date)
            _endDateTime = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _scale As Double
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property Scale() As Double
        Get
            Return _scale
        End Get
        Set(ByVal value As Double)
            _scale = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startDatePartialScale As Double
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property StartDatePartialScale() As Double
        Get
            Return _startDatePartialScale
        End Get
        Set(ByVal value As Double)
            _startDatePartialScale = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endDatePartialScale As Double
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property EndDatePartialScale() As Double
        Get
            Return _endDatePartialScale
        End Get
        Set(ByVal value As Double)
            _endDatePartialScale = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reason As String
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property Reason() As String
        Get
            Return _reason
        End Get
        Set(ByVal value As String)
            _reason = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userGroup As String
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property UserGroup() As String
        Get
            Return _userGroup
        End Get
        Set(ByVal value As String)
            _userGroup = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other ids, the default here is 0 rather than Long.MinValue. This matches the 0L
    ''' fallback in the reader and dictionary constructors and the 0 that Empty assigns, so a
    ''' missing item id reads as 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Long = 0
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            _itemID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Same 0 default as ItemID, kept consistent with the reader, dictionary and Empty values for
    ''' this field.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemID As Long = 0
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property SalesItemID() As Long
        Get
            Return _salesItemID
        End Get
        Set(ByVal value As Long)
            _salesItemID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' BindingScaleID and OriginalForecastAmount are not in ReaderPropertyInformation.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bindingScaleID As Long
    ''' <summary>
    ''' The reader and dictionary constructors still look up this field, falling back to
    ''' Long.MinValue when it cannot be supplied, and Items still includes it.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property BindingScaleID() As Long
        Get
            Return _bindingScaleID
        End Get
        Set(ByVal value As Long)
            _bindingScaleID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _originalForecastAmount As Decimal
    ''' <summary>
    ''' The Decimal.MinValue fallback in the reader and dictionary constructors and in Empty marks
    ''' this amount as not supplied. Code testing for an absent amount must compare with
    ''' Decimal.MinValue rather than zero.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property OriginalForecastAmount() As Decimal
        Get
            Return _originalForecastAmount
        End Get
        Set(ByVal value As Decimal)
            _originalForecastAmount = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _name As String
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _createdByEntityID As Long
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property CreatedByEntityID() As Long
        Get
            Return _createdByEntityID
        End Get
        Set(ByVal value As Long)
            _createdByEntityID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' A Boolean has no sentinel, so the False fallback used by the reader, dictionary and Empty
    ''' cannot be told apart from a stored False.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _aboveStore As Boolean
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property AboveStore() As Boolean
        Get
            Return _aboveStore
        End Get
        Set(ByVal value As Boolean)
            _aboveStore = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startTradingDate As Date
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property StartTradingDate() As Date
        Get
            Return _startTradingDate
        End Get
        Set(ByVal value As Date)
            _startTradingDate = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endTradingDate As Date
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property EndTradingDate() As Date
        Get
            Return _endTradingDate
        End Get
        Set(ByVal value As Date)
            _endTradingDate = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityName As String
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Overridable Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set(ByVal value As String)
            _entityName = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Leaves every field at its type default: 0 for ids and scales, Nothing for strings, False for
    ''' AboveStore, and the default Date. It therefore does not match Empty, which uses
    ''' Long.MinValue, Double.MinValue, String.Empty and MxConstants.DATETIME_NULL.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Writes the backing fields directly rather than going through the overridable setters, so
    ''' subclass overrides are not invoked. _items is still Nothing afterwards, so the first Items
    ''' read builds from these arguments.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Sub New( _
            ByVal forecastingAdjustmentScaleID As Long, _
            ByVal forecastingAdjustmentSalesItemScaleID As Long, _
            ByVal forecastingAdjustmentItemScaleID As Long, _
            ByVal entityID As Long, _
            ByVal startDateTime As Date, _
            ByVal endDateTime As Date, _
            ByVal scale As Double, _
            ByVal startDatePartialScale As Double, _
            ByVal endDatePartialScale As Double, _
            ByVal reason As String, _
            ByVal userGroup As String, _
            ByVal itemID As Long, _
            ByVal salesItemID As Long, _
            ByVal bindingScaleID As Long, _
            ByVal originalForecastAmount As Decimal, _
            ByVal name As String, _
            ByVal createdByEntityID As Long, _
            ByVal aboveStore As Boolean, _
            ByVal startTradingDate As Date, _
            ByVal endTradingDate As Date, _
            ByVal entityName As String)
        _forecastingAdjustmentScaleID = forecastingAdjustmentScaleID
        _forecastingAdjustmentSalesItemScaleID = forecastingAdjustmentSalesItemScaleID
        _forecastingAdjustmentItemScaleID = forecastingAdjustmentItemScaleID
        _entityID = entityID
        _startDateTime = startDateTime
        _endDateTime = endDateTime
        _scale = scale
        _startDatePartialScale = startDatePartialScale
        _endDatePartialScale = endDatePartialScale
        _reason = reason
        _userGroup = userGroup
        _itemID = itemID
        _salesItemID = salesItemID
        _bindingScaleID = bindingScaleID
        _originalForecastAmount = originalForecastAmount
        _name = name
        _createdByEntityID = createdByEntityID
        _aboveStore = aboveStore
        _startTradingDate = startTradingDate
        _endTradingDate = endTradingDate
        _entityName = entityName
    End Sub

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' The third argument of each call is the fallback for that field. For the numeric and date
        ' fields it is the same value Empty assigns, but strings fall back to Nothing here where
        ' Empty uses String.Empty.
        _forecastingAdjustmentScaleID = MxDataUtility.TryGetValueFromReader(reader, "ForecastingAdjustmentScaleID", Long.MinValue)
        _forecastingAdjustmentSalesItemScaleID = MxDataUtility.TryGetValueFromReader(reader, "ForecastingAdjustmentSalesItemScaleID", Long.MinValue)
        _forecastingAdjustmentItemScaleID = MxDataUtility.TryGetValueFromReader(reader, "ForecastingAdjustmentItemScaleID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        ' MxConstants.DATETIME_NULL serves as the date fallback. Code testing for an unset date
        ' should compare with that constant, not with the default Date.
        _startDateTime = MxDataUtility.TryGetValueFromReader(reader, "StartDateTime", MxConstants.DATETIME_NULL)
        _endDateTime = MxDataUtility.TryGetValueFromReader(reader, "EndDateTime", MxConstants.DATETIME_NULL)
        ' The three scale fields fall back to Double.MinValue, not 0, so a scale of 0 read from
        ' the row stays distinguishable from a missing one.
        _scale = MxDataUtility.TryGetValueFromReader(reader, "Scale", Double.MinValue)
        _startDatePartialScale = MxDataUtility.TryGetValueFromReader(reader, "StartDatePartialScale", Double.MinValue)
        _endDatePartialScale = MxDataUtility.TryGetValueFromReader(reader, "EndDatePartialScale", Double.MinValue)
        ' The explicit Of String is needed because a bare Nothing fallback carries no type from
        ' which the generic argument could be inferred.
        _reason = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Reason", Nothing)
        _userGroup = MxDataUtility.TryGetValueFromReader(Of String)(reader, "UserGroup", Nothing)
        ' The L suffix makes the fallback a Long, so the inferred result type matches the Long
        ' field. A plain 0 would be an Integer.
        _itemID = MxDataUtility.TryGetValueFromReader(reader, "ItemID", 0L)
        _salesItemID = MxDataUtility.TryGetValueFromReader(reader, "SalesItemID", 0L)
        _bindingScaleID = MxDataUtility.TryGetValueFromReader(reader, "BindingScaleID", Long.MinValue)
        _originalForecastAmount = MxDataUtility.TryGetValueFromReader(reader, "OriginalForecastAmount", Decimal.MinValue)
        _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        _createdByEntityID = MxDataUtility.TryGetValueFromReader(reader, "CreatedByEntityID", Long.MinValue)
        _aboveStore = MxDataUtility.TryGetValueFromReader(reader, "AboveStore", False)
        _startTradingDate = MxDataUtility.TryGetValueFromReader(reader, "StartTradingDate", MxConstants.DATETIME_NULL)
        _endTradingDate = MxDataUtility.TryGetValueFromReader(reader, "EndTradingDate", MxConstants.DATETIME_NULL)
        _entityName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EntityName", Nothing)

        ' With the default True, the reader is closed after this one row, so a caller looping over
        ' several rows must pass False and close the reader itself.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Unlike the reader constructor, its string fallback is String.Empty. Key names must match
    ''' the property names exactly.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Items uses exactly these key names, so an instance's Items dictionary can be passed here
        ' to build another instance with the same values.
        _forecastingAdjustmentScaleID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastingAdjustmentScaleID", Long.MinValue)
        _forecastingAdjustmentSalesItemScaleID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastingAdjustmentSalesItemScaleID", Long.MinValue)
        _forecastingAdjustmentItemScaleID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastingAdjustmentItemScaleID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _startDateTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "StartDateTime", MxConstants.DATETIME_NULL)
        _endDateTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "EndDateTime", MxConstants.DATETIME_NULL)
        _scale = MxDataUtility.TryGetValueFromDictionary(dictionary, "Scale", Double.MinValue)
        _startDatePartialScale = MxDataUtility.TryGetValueFromDictionary(dictionary, "StartDatePartialScale", Double.MinValue)
        _endDatePartialScale = MxDataUtility.TryGetValueFromDictionary(dictionary, "EndDatePartialScale", Double.MinValue)
        _reason = MxDataUtility.TryGetValueFromDictionary(dictionary, "Reason", String.Empty)
        _userGroup = MxDataUtility.TryGetValueFromDictionary(dictionary, "UserGroup", String.Empty)
        _itemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemID", 0L)
        _salesItemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemID", 0L)
        _bindingScaleID = MxDataUtility.TryGetValueFromDictionary(dictionary, "BindingScaleID", Long.MinValue)
        _originalForecastAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "OriginalForecastAmount", Decimal.MinValue)
        _name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Name", String.Empty)
        _createdByEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CreatedByEntityID", Long.MinValue)
        _aboveStore = MxDataUtility.TryGetValueFromDictionary(dictionary, "AboveStore", False)
        _startTradingDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "StartTradingDate", MxConstants.DATETIME_NULL)
        _endTradingDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "EndTradingDate", MxConstants.DATETIME_NULL)
        _entityName = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityName", String.Empty)

    End Sub

    ''' <summary>
    ''' Copies through the public setters, so subclass overrides run for each property and each
    ''' assignment clears _items. EntityIds and ExcludeEntityId are not copied. A Nothing source
    ''' throws on the first property read.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
    Public Sub New(ByVal source As ForecastingAdjustmentScale)
        ForecastingAdjustmentScaleID = source.ForecastingAdjustmentScaleID
        ForecastingAdjustmentSalesItemScaleID = source.ForecastingAdjustmentSalesItemScaleID
        ForecastingAdjustmentItemScaleID = source.ForecastingAdjustmentItemScaleID
        EntityID = source.EntityID
        StartDateTime = source.StartDateTime
        EndDateTime = source.EndDateTime
        Scale = source.Scale
        StartDatePartialScale = source.StartDatePartialScale
        EndDatePartialScale = source.EndDatePartialScale
        Reason = source.Reason
        UserGroup = source.UserGroup
        ItemID = source.ItemID
        SalesItemID = source.SalesItemID
        BindingScaleID = source.BindingScaleID
        OriginalForecastAmount = source.OriginalForecastAmount
        Name = source.Name
        CreatedByEntityID = source.CreatedByEntityID
        AboveStore = source.AboveStore
        StartTradingDate = source.StartTradingDate
        EndTradingDate = source.EndTradingDate
        EntityName = source.EntityName
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Lazily built cache of the record fields keyed by property name. It is set back to Nothing by
    ''' every record setter and stays Nothing until Items is first read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' The dictionary is left out of XML serialization because XmlSerializer cannot handle
    ''' Dictionary types.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is rebuilt only when the cache is Nothing. For example, read Items,
            ' set Scale to 1.5, then read Items again: the second read builds a new dictionary
            ' containing 1.5, while the first reference still shows the earlier scale.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' The keys follow the same names and order as PropertyInformation and the
                ' constructors, and include BindingScaleID and OriginalForecastAmount, which
                ' ReaderPropertyInformation leaves out.
                _items.Add("ForecastingAdjustmentScaleID", _forecastingAdjustmentScaleID)
                _items.Add("ForecastingAdjustmentSalesItemScaleID", _forecastingAdjustmentSalesItemScaleID)
                _items.Add("ForecastingAdjustmentItemScaleID", _forecastingAdjustmentItemScaleID)
                _items.Add("EntityID", _entityID)
                _items.Add("StartDateTime", _startDateTime)
                _items.Add("EndDateTime", _endDateTime)
                _items.Add("Scale", _scale)
                _items.Add("StartDatePartialScale", _startDatePartialScale)
                _items.Add("EndDatePartialScale", _endDatePartialScale)
                ' String fields are added even when they are Nothing, so Reason, UserGroup, Name
                ' and EntityName may map to Nothing for instances built from a reader or the
                ' parameterless constructor.
                _items.Add("Reason", _reason)
                _items.Add("UserGroup", _userGroup)
                _items.Add("ItemID", _itemID)
                _items.Add("SalesItemID", _salesItemID)
                _items.Add("BindingScaleID", _bindingScaleID)
                _items.Add("OriginalForecastAmount", _originalForecastAmount)
                _items.Add("Name", _name)
                _items.Add("CreatedByEntityID", _createdByEntityID)
                _items.Add("AboveStore", _aboveStore)
                _items.Add("StartTradingDate", _startTradingDate)
                _items.Add("EndTradingDate", _endTradingDate)
                _items.Add("EntityName", _entityName)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Shared Functions "

    ''' <summary>
    ''' Holds the one shared instance returned by Empty. It stays Nothing until Empty is first read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ForecastingAdjustmentScale

    ''' <summary>
    ''' Built once and then returned every time, so all callers share one object. A property change
    ''' made through it is seen by every later reader of Empty, and adding it with
    ''' AddToAdjustmentInfo places that shared object in the list.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ForecastingAdjustmentScale
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ForecastingAdjustmentScale()
                ' Assigns through the setters, so each step clears the not-yet-built _items cache.
                ' The values match the reader fallbacks except for the four strings, which are
                ' String.Empty here and Nothing there.
                With emptyInstance
                    .ForecastingAdjustmentScaleID = Long.MinValue
                    .ForecastingAdjustmentSalesItemScaleID = Long.MinValue
                    .ForecastingAdjustmentItemScaleID = Long.MinValue
                    .EntityID = Long.MinValue
                    .StartDateTime = MxConstants.DATETIME_NULL
                    .EndDateTime = MxConstants.DATETIME_NULL
                    .Scale = Double.MinValue
                    .StartDatePartialScale = Double.MinValue
                    .EndDatePartialScale = Double.MinValue
                    .Reason = String.Empty
                    .UserGroup = String.Empty
                    ' The 0 values mirror the 0L fallbacks used by the reader and dictionary
                    ' constructors, not the Long.MinValue used for the other ids.
                    .ItemID = 0
                    .SalesItemID = 0
                    .BindingScaleID = Long.MinValue
                    .OriginalForecastAmount = Decimal.MinValue
                    .Name = String.Empty
                    .CreatedByEntityID = Long.MinValue
                    .AboveStore = False
                    .StartTradingDate = MxConstants.DATETIME_NULL
                    .EndTradingDate = MxConstants.DATETIME_NULL
                    .EntityName = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call. Type.GetProperty returns Nothing for a name that does
    ''' not exist, so renaming a property without updating its string here adds a Nothing entry
    ''' rather than failing.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim infos As New PropertyInfoCollection
        ' Uses the declared class rather than a runtime type, so properties added by a subclass
        ' never appear. EntityIds, ExcludeEntityId and Items are also not listed.
        Dim objectType As Type = GetType(ForecastingAdjustmentScale)
        infos.Add(objectType.GetProperty("ForecastingAdjustmentScaleID"))
        infos.Add(objectType.GetProperty("ForecastingAdjustmentSalesItemScaleID"))
        infos.Add(objectType.GetProperty("ForecastingAdjustmentItemScaleID"))
        infos.Add(objectType.GetProperty("EntityID"))
        infos.Add(objectType.GetProperty("StartDateTime"))
        infos.Add(objectType.GetProperty("EndDateTime"))
        infos.Add(objectType.GetProperty("Scale"))
        infos.Add(objectType.GetProperty("StartDatePartialScale"))
        infos.Add(objectType.GetProperty("EndDatePartialScale"))
        infos.Add(objectType.GetProperty("Reason"))
        infos.Add(objectType.GetProperty("UserGroup"))
        infos.Add(objectType.GetProperty("ItemID"))
        infos.Add(objectType.GetProperty("SalesItemID"))
        infos.Add(objectType.GetProperty("BindingScaleID"))
        infos.Add(objectType.GetProperty("OriginalForecastAmount"))
        infos.Add(objectType.GetProperty("Name"))
        infos.Add(objectType.GetProperty("CreatedByEntityID"))
        infos.Add(objectType.GetProperty("AboveStore"))
        infos.Add(objectType.GetProperty("StartTradingDate"))
        infos.Add(objectType.GetProperty("EndTradingDate"))
        infos.Add(objectType.GetProperty("EntityName"))
        Return infos
    End Function

    ''' <summary>
    ''' Same list as PropertyInformation minus BindingScaleID and OriginalForecastAmount.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' The reader constructor still requests both omitted columns. A result set lacking them
        ' leaves BindingScaleID at Long.MinValue and OriginalForecastAmount at Decimal.MinValue.
        Dim infos As New PropertyInfoCollection
        Dim objectType As Type = GetType(ForecastingAdjustmentScale)
        infos.Add(objectType.GetProperty("ForecastingAdjustmentScaleID"))
        infos.Add(objectType.GetProperty("ForecastingAdjustmentSalesItemScaleID"))
        infos.Add(objectType.GetProperty("ForecastingAdjustmentItemScaleID"))
        infos.Add(objectType.GetProperty("EntityID"))
        infos.Add(objectType.GetProperty("StartDateTime"))
        infos.Add(objectType.GetProperty("EndDateTime"))
        infos.Add(objectType.GetProperty("Scale"))
        infos.Add(objectType.GetProperty("StartDatePartialScale"))
        infos.Add(objectType.GetProperty("EndDatePartialScale"))
        infos.Add(objectType.GetProperty("Reason"))
        infos.Add(objectType.GetProperty("UserGroup"))
        infos.Add(objectType.GetProperty("ItemID"))
        infos.Add(objectType.GetProperty("SalesItemID"))
        ' Name follows SalesItemID directly because the two omitted entries sit between them in
        ' PropertyInformation. The remaining order is unchanged.
        infos.Add(objectType.GetProperty("Name"))
        infos.Add(objectType.GetProperty("CreatedByEntityID"))
        infos.Add(objectType.GetProperty("AboveStore"))
        infos.Add(objectType.GetProperty("StartTradingDate"))
        infos.Add(objectType.GetProperty("EndTradingDate"))
        infos.Add(objectType.GetProperty("EntityName"))
        Return infos
    End Function
#End Region

End Class

End Namespace

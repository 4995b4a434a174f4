' Holds seven header values for an adjustment: two ids, a user name, two dates, a flag and an
' adjustment type. An instance can be built from arguments, read from a keyed dictionary, or taken
' from the shared Empty default. Each setter changes its field only when the new value differs. It
' then drops the cached Items map and raises OnPropertyChanged, so the next Items read rebuilds
' the map from current fields. The dictionary constructor, Items and PropertyInformation all use
' the same seven name strings, which must stay in step with the property declarations.
Imports RENVATEC.Utilities
Imports System.Collections.ObjectModel
Imports Brinofen.Common.Domain
Imports System.Data.Common
Imports System.Reflection
Imports Brinofen.Common.Data


Namespace Mobile

    <Serializable()>
    Public Class MobileAdjustmentHeader
        Inherits EntityBase

#Region "Fields"

        ''' <summary>
        ''' Backing fields are hidden from the debugger so watch windows show the public properties
        ''' instead; each field is written only by a constructor or by its property setter.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _userId As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _userName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _entityId As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _applyDate As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _businessDate As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _fromAPI As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _adjustmentType As Enums.InventoryAdjustmentStockAdjustType

#End Region

#Region "Properties"

        Public Overridable Property UserId() As Int64
            Get
                Return _userId
            End Get
            Set(ByVal value As Int64)
                ' Int64 is a value type, so CObj always boxes it into a non-Nothing object and
                ' every Nothing test here is false; only Not _userId.Equals(value) decides.
                ' Example: current 5 and value 5 gives no update and no event; value 7 updates the
                ' field, clears the cache and raises UserId.
                If (CObj(_userId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _userId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_userId) IsNot Nothing)) Then
                    _userId = value
                    ' Items copies field values when it is built, so without dropping the cache
                    ' Items would keep returning the old UserId.
                    _items = Nothing
                    OnPropertyChanged("UserId")
                End If
            End Set
        End Property

        Public Overridable Property UserName() As String
            Get
                Return _userName
            End Get
            Set(ByVal value As String)
                ' For strings all three branches matter: Nothing to "A" takes the first, "A" to
                ' "B" the second, "A" to Nothing the third. When _userName is Nothing and value is
                ' not, the first branch is already true, so OrElse never calls Equals on a Nothing
                ' reference.
                If (_userName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _userName.Equals(value)) OrElse (value Is Nothing AndAlso _userName IsNot Nothing)) Then
                    _userName = value
                    _items = Nothing
                    OnPropertyChanged("UserName")
                End If
            End Set
        End Property

        Public Overridable Property EntityId() As Int64
            Get
                Return _entityId
            End Get
            Set(ByVal value As Int64)
                ' The same value-type rule as UserId applies, so reassigning the current EntityId
                ' raises no event.
                If (CObj(_entityId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityId) IsNot Nothing)) Then
                    _entityId = value
                    _items = Nothing
                    OnPropertyChanged("EntityId")
                End If
            End Set
        End Property

        Public Overridable Property ApplyDate() As DateTime
            Get
                Return _applyDate
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks and ignores Kind, so the same instant given as
                ' Local and as Utc counts as no change and fires nothing.
                If (CObj(_applyDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _applyDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_applyDate) IsNot Nothing)) Then
                    _applyDate = value
                    _items = Nothing
                    OnPropertyChanged("ApplyDate")
                End If
            End Set
        End Property

        Public Overridable Property BusinessDate() As DateTime
            Get
                Return _businessDate
            End Get
            Set(ByVal value As DateTime)
                If (CObj(_businessDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _businessDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_businessDate) IsNot Nothing)) Then
                    _businessDate = value
                    _items = Nothing
                    OnPropertyChanged("BusinessDate")
                End If
            End Set
        End Property

        Public Overridable Property FromAPI() As Boolean
            Get
                Return _fromAPI
            End Get
            Set(ByVal value As Boolean)
                ' On a fresh instance _fromAPI is already False, so assigning False is skipped and
                ' raises no FromAPI event.
                If (CObj(_fromAPI) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _fromAPI.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fromAPI) IsNot Nothing)) Then
                    _fromAPI = value
                    _items = Nothing
                    OnPropertyChanged("FromAPI")
                End If
            End Set
        End Property

        Public Overridable Property AdjustmentType() As Enums.InventoryAdjustmentStockAdjustType
            Get
                Return _adjustmentType
            End Get
            Set(ByVal value As Enums.InventoryAdjustmentStockAdjustType)
                If (CObj(_adjustmentType) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _adjustmentType.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_adjustmentType) IsNot Nothing)) Then
                    _adjustmentType = value
                    _items = Nothing
                    OnPropertyChanged("AdjustmentType")
                End If
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Initializes a _new instance of the MobileAdjustmentHeader class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a _new instance of the MobileAdjustmentHeader class.
        ''' </summary>
        Public Sub New(ByVal userId As Int64, ByVal userName As String, ByVal entityId As Int64, ByVal applyDate As DateTime, ByVal businessDate As DateTime, ByVal fromAPI As Boolean, ByVal adjustmentType As Enums.InventoryAdjustmentStockAdjustType)
            ' Fields are assigned directly rather than through the setters, so no change events
            ' fire; _items is still Nothing, so the first Items read builds the map from these
            ' values.
            _userId = userId
            _userName = userName
            _entityId = entityId
            _applyDate = applyDate
            _businessDate = businessDate
            _fromAPI = fromAPI
            _adjustmentType = adjustmentType
        End Sub

        ''' <summary>
        ''' Initializes a _new instance of the MobileAdjustmentHeader class.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' The third argument of each call is the fallback value. The fallbacks match what
            ' Empty assigns, so Int64.MinValue, String.Empty and DATETIME_NULL serve as this
            ' class's not-set values.
            _userId = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "UserId", Int64.MinValue)
            _userName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UserName", String.Empty)
            _entityId = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityId", Int64.MinValue)
            _applyDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "ApplyDate", MxConstants.DATETIME_NULL)
            _businessDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "BusinessDate", MxConstants.DATETIME_NULL)
            _fromAPI = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "FromAPI", False)
            ' The keys read here are the same strings Items writes, so a map produced by Items
            ' carries every key this constructor looks for.
            _adjustmentType = DataHelper.TryGetValueFromDictionary(Of Enums.InventoryAdjustmentStockAdjustType)(dictionary, "AdjustmentType", Enums.InventoryAdjustmentStockAdjustType.Adjustment)
        End Sub


#End Region

        ''' <summary>
        ''' Gets a self-populating dictionary of keys (column names) and values.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The map is built lazily on the first read after construction or after any setter
                ' cleared it. Values are copied from the fields at that moment and are not read
                ' live.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("UserId", _userId)
                    _items.Add("UserName", _userName)
                    _items.Add("EntityId", _entityId)
                    _items.Add("ApplyDate", _applyDate)
                    _items.Add("BusinessDate", _businessDate)
                    _items.Add("FromAPI", _fromAPI)
                    _items.Add("AdjustmentType", _adjustmentType)
                End If
                ' The same dictionary object is returned until a setter clears it, so an entry a
                ' caller adds or changes stays visible to later readers of this instance.
                Return _items
            End Get
        End Property
        Dim _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Gets an empty default instance for this business object type.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As MobileAdjustmentHeader
            Get
                ' Empty is created on first access and kept in a shared field, so every later
                ' caller gets the same object. Its setters stay public, so a change made through
                ' Empty is seen by all callers.
                If _empty Is Nothing Then
                    Dim emptyInstance As New MobileAdjustmentHeader()
                    With emptyInstance
                        ' Going through the setters raises OnPropertyChanged for each value that
                        ' differs from a new instance's defaults. Example: UserId goes from 0 to
                        ' Int64.MinValue and UserName from Nothing to String.Empty, so both fire,
                        ' while FromAPI stays False and does not.
                        .UserId = Int64.MinValue
                        .UserName = String.Empty
                        .EntityId = Int64.MinValue
                        .ApplyDate = MxConstants.DATETIME_NULL
                        .BusinessDate = MxConstants.DATETIME_NULL
                        .FromAPI = False
                        .AdjustmentType = Enums.InventoryAdjustmentStockAdjustType.Adjustment
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As MobileAdjustmentHeader


        ''' <summary>
        ''' Gets a collection of PropertyInfo objects describing this business object's properties.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim props As PropertyInfoCollection = New PropertyInfoCollection

            Dim t As Type = GetType(MobileAdjustmentHeader)
            ' GetProperty finds each property by name and returns Nothing for a name that does not
            ' exist, so these strings must match the property declarations exactly.
            props.Add(t.GetProperty("UserId"))
            props.Add(t.GetProperty("UserName"))
            props.Add(t.GetProperty("EntityId"))
            props.Add(t.GetProperty("ApplyDate"))
            props.Add(t.GetProperty("BusinessDate"))
            props.Add(t.GetProperty("FromAPI"))
            props.Add(t.GetProperty("AdjustmentType"))

            Return props
        End Function

        ''' <summary>
        ''' Gets a collection of PropertyInfo objects describing this business object's properties. Identical to PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Each call returns a freshly built collection, because PropertyInformation creates a
            ' new one every time.
            Return PropertyInformation()
        End Function

    End Class

End Namespace

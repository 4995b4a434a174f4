' A data record of fifteen values: keys, a sales item, a date range, scale figures, an entity and
' several flags. It can be built from explicit arguments, the current row of an IDataReader, an
' IDictionary, or another instance, and the reader and dictionary paths fall back to sentinel
' values such as Long.MinValue. Items exposes the values as a name-to-value dictionary that is
' built lazily and cached in _items, and every property setter clears that cache. Empty supplies
' one shared instance holding the sentinels, and two shared functions list property metadata by
' name.
Imports RENVATEC.Utilities

Namespace Projections
    ''' <summary>
    ''' The class is marked Serializable, so serialization that honours this attribute writes every
    ''' instance field, including the _items cache when it has been built.
    ''' </summary>
    <Serializable()> _
    Public Class ForecastingIntroduceItemImpact
        Inherits MxBusinessObject

#Region " Member Variables "

        ''' <summary>
        ''' Holds the Items cache. It is Nothing until Items is first read, and each setter resets
        ''' it to Nothing so the next read rebuilds it from current field values. The constructors
        ''' that write fields directly leave it Nothing, so they need no reset.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Long.MinValue is the SalesItemID sentinel set by Empty and by the reader and dictionary
        ''' fallbacks, and it yields String.Empty here. Any other id, including the 0 of a
        ''' parameterless New, formats description then code; description "Soup" and code "S1" give
        ''' "Soup: S1". The text is built on every read and is not cached.
        ''' </summary>
        Public ReadOnly Property ImpactItem As String
            Get
                If SalesItemID = Long.MinValue Then
                    Return String.Empty
                Else
                    Return String.Format("{0}: {1}", SalesItemDescription, SalesItemCode)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Registers this instance in the given info's IntroduceItemImpacts collection. A Nothing
        ''' info raises NullReferenceException when the collection is accessed.
        ''' </summary>
        Public Sub AddToAdjustmentInfo(info As ForecastingAdjustmentInfo)
            info.IntroduceItemImpacts.Add(Me)
        End Sub

#End Region

#Region "Properties"
        ''' <summary>
        ''' These fields are written directly by the value, reader and dictionary constructors,
        ''' bypassing the setters. They are read directly by Items, so Items reflects these fields
        ''' rather than any overridden property getter.
        ''' </summary>
        Private _forecastingIntroduceItemImpactID As Long
        Private _forecastingIntroduceItemID As Long
        Private _salesitemid As Long
        Private _dateStart As Date
        Private _dateEnd As Date
        Private _scale As Double
        Private _scaleTotalSales As Double
        Private _salesItemCode As String
        Private _salesItemDescription As String
        Private _entityID As Long
        Private _originalForecastQuantity As Double
        Private _limitedTimeOffer As Boolean
        Private _reverseOut As Boolean
        Private _aboveStore As Boolean
        Private _updateLinkedStores As Boolean

        ''' <summary>
        ''' Each property below follows the same shape: the getter returns its field, and the setter
        ''' stores the value and drops the Items cache. A property added later must clear _items in
        ''' its setter as well, or Items will keep serving the old value.
        ''' </summary>
        Public Overridable Property ForecastingIntroduceItemImpactID() As Long
            Get
                'Return the value of the property.
                Return Me._forecastingIntroduceItemImpactID
            End Get
            Set(ByVal value As Long)
                Me._forecastingIntroduceItemImpactID = value
                'Invalidate the cache.
                Me._items = Nothing
            End Set
        End Property

        Public Overridable Property ForecastingIntroduceItemID As Long
            Get
                Return _forecastingIntroduceItemID
            End Get
            Set(value As Long)
                _forecastingIntroduceItemID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SalesItemID() As Long
            Get
                'Return the value of the property.
                Return Me._salesitemid
            End Get
            Set(ByVal value As Long)
                Me._salesitemid = value
                'Invalidate the cache.
                Me._items = Nothing
            End Set
        End Property

        Public Overridable Property DateStart() As Date
            Get
                'Return the value of the property.
                Return Me._dateStart
            End Get
            Set(ByVal value As Date)
                Me._dateStart = value
                'Invalidate the cache.
                Me._items = Nothing
            End Set
        End Property

        Public Overridable Property DateEnd() As Date
            Get
                'Return the value of the property.
                Return Me._dateEnd
            End Get
            Set(ByVal value As Date)
                Me._dateEnd = value
                'Invalidate the cache.
                Me._items = Nothing
            End Set
        End Property

        Public Overridable Property Scale() As Double
            Get
                'Return the value of the property.
                Return Me._scale
            End Get
            Set(ByVal value As Double)
                Me._scale = value
                'Invalidate the cache.
                Me._items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' ScaleTotalSales is in PropertyInformation and Items but not in
        ''' ReaderPropertyInformation.
        ''' </summary>
        Public Overridable Property ScaleTotalSales() As Double
            Get
                Return _scaleTotalSales
            End Get
            Set(ByVal value As Double)
                _scaleTotalSales = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SalesItemCode() As String
            Get
                'Return the value of the property.
                Return Me._salesItemCode
            End Get
            Set(ByVal value As String)
                Me._salesItemCode = value
                'Invalidate the cache.
                Me._items = Nothing
            End Set
        End Property

        Public Overridable Property SalesItemDescription() As String
            Get
                'Return the value of the property.
                Return Me._salesItemDescription
            End Get
            Set(ByVal value As String)
                Me._salesItemDescription = value
                'Invalidate the cache.
                Me._items = Nothing
            End Set
        End Property

        Public Overridable Property EntityID As Long
            Get
                'Return the value of the property.
                Return Me._entityID
            End Get
            Set(ByVal value As Long)
                Me._entityID = value
                'Invalidate the cache.
                Me._items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' OriginalForecastQuantity, like ScaleTotalSales and UpdateLinkedStores, is left out of
        ''' ReaderPropertyInformation.
        ''' </summary>
        Public Overridable Property OriginalForecastQuantity() As Double
            Get
                'Return the value of the property.
                Return Me._originalForecastQuantity
            End Get
            Set(ByVal value As Double)
                Me._originalForecastQuantity = value
                'Invalidate the cache.
                Me._items = Nothing
            End Set
        End Property


        Public Overridable Property LimitedTimeOffer() As Boolean
            Get
                Return Me._limitedTimeOffer
            End Get
            Set(ByVal value As Boolean)
                Me._limitedTimeOffer = value
                Me._items = Nothing
            End Set
        End Property


#End Region

#Region " Reverse Introduce Item "

        Public Overridable Property ReverseOut As Boolean
            Get
                Return Me._reverseOut
            End Get
            Set(ByVal value As Boolean)
                Me._reverseOut = value
                Me._items = Nothing
            End Set
        End Property

        Public Overridable Property AboveStore As Boolean
            Get
                Return Me._aboveStore
            End Get
            Set(ByVal value As Boolean)
                Me._aboveStore = value
                Me._items = Nothing
            End Set
        End Property

#End Region

#Region " Update link to another store (AddLinkStore) "

        ''' <summary>
        ''' UpdateLinkedStores is the last key added to Items and the last entry in
        ''' PropertyInformation.
        ''' </summary>
        Public Overridable Property UpdateLinkedStores As Boolean
            Get
                Return Me._updateLinkedStores
            End Get
            Set(ByVal value As Boolean)
                Me._updateLinkedStores = value
                Me._items = Nothing
            End Set
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Leaves every field at its language default: 0 for numbers, Nothing for strings, the
        ''' minimum Date, and False. These are not the sentinels that Empty uses. For example, a
        ''' bare New has SalesItemID 0, so ImpactItem returns ": " instead of String.Empty.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Copies each argument straight into its field in declaration order. No value is checked,
        ''' so sentinels such as Long.MinValue pass through unchanged.
        ''' </summary>
        Public Sub New ( _
                        ByVal forecastingIntroduceItemImpactID As Long, _
                        ByVal forecastingIntroduceItemID As Long, _
                        ByVal salesItemID As Long, _
                        ByVal dateStart As Date, _
                        ByVal dateEnd As Date, _
                        ByVal scale As Double, _
                        ByVal scaleTotalSales As Double, _
                        ByVal salesItemCode As String, _
                        ByVal salesItemDescription As String, _
                        ByVal entityID As Long, _
                        ByVal originalForecastQuantity As Double, _
                        ByVal limitedTimeOffer As Boolean, _
                        ByVal reverseOut As Boolean, _
                        ByVal aboveStore As Boolean, _
                        ByVal updateLinkedStores As Boolean _
                    )

            _forecastingIntroduceItemImpactID = forecastingIntroduceItemImpactID
            _forecastingIntroduceItemID = forecastingIntroduceItemID
            _salesitemid = salesItemID
            _dateStart = dateStart
            _dateEnd = dateEnd
            _scale = scale
            _scaleTotalSales = scaleTotalSales
            _salesItemCode = salesItemCode
            _salesItemDescription = salesItemDescription
            _entityID = entityID
            _originalForecastQuantity = originalForecastQuantity
            _limitedTimeOffer = limitedTimeOffer
            _reverseOut = reverseOut
            _aboveStore = aboveStore
            _updateLinkedStores = updateLinkedStores


        End Sub

        ''' <summary>
        ''' Missing columns take the same fallbacks as the dictionary constructor, strings aside.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

            ' Each call names the column and gives the fallback used when it is missing, per the
            ' summary above. The ids fall back to Long.MinValue, the doubles to Double.MinValue,
            ' the dates to MxConstants.DATETIME_NULL, and the flags to False. The strings fall
            ' back to Nothing here, whereas the dictionary constructor uses String.Empty.
            _forecastingIntroduceItemImpactID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastingIntroduceItemImpactID", Long.MinValue)
            _forecastingIntroduceItemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastingIntroduceItemID", Long.MinValue)
            _salesitemid = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SalesItemID", Long.MinValue)
            _dateStart = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "DateStart", MxConstants.DATETIME_NULL)
            _dateEnd = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "DateEnd", MxConstants.DATETIME_NULL)
            _scale = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Scale", Double.MinValue)
            _scaleTotalSales = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ScaleTotalSales", Double.MinValue)
            _salesItemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemCode", Nothing)
            _salesItemDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemDescription", Nothing)
            _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
            _originalForecastQuantity = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "OriginalForecastQuantity", Double.MinValue)
            _limitedTimeOffer = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "LimitedTimeOffer", False)
            _reverseOut = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "ReverseOut", False)
            _aboveStore = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "AboveStore", False)
            _updateLinkedStores = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "UpdateLinkedStores", False)

            ' Because closeAfterRead defaults to True, the reader is closed after this one row. A
            ' caller that loops over several rows with one reader must pass False and close the
            ' reader itself.
            If closeAfterRead Then reader.Close()

        End Sub

        Public Sub New(ByVal dictionary As IDictionary)

            ' The keys are the same names that Items writes, so New(obj.Items) rebuilds an
            ' instance with the same fifteen values. Dictionary(Of String, Object) satisfies the
            ' IDictionary parameter.
            _forecastingIntroduceItemImpactID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastingIntroduceItemImpactID", Long.MinValue)
            _forecastingIntroduceItemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastingIntroduceItemID", Long.MinValue)
            _salesitemid = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
            _dateStart = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "DateStart", MxConstants.DATETIME_NULL)
            _dateEnd = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "DateEnd", MxConstants.DATETIME_NULL)
            _scale = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Scale", Double.MinValue)
            _scaleTotalSales = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ScaleTotalSales", Double.MinValue)
            _salesItemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemCode", String.Empty)
            _salesItemDescription = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemDescription", String.Empty)
            _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
            _originalForecastQuantity = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "OriginalForecastQuantity", Double.MinValue)
            _limitedTimeOffer = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "LimitedTimeOffer", False)
            _reverseOut = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "ReverseOut", False)
            _aboveStore = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "AboveStore", False)
            _updateLinkedStores = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateLinkedStores", False)

        End Sub

        ''' <summary>
        ''' Copies through the public properties rather than the fields, so each setter runs and
        ''' clears _items on the new object. A Nothing source raises NullReferenceException on the
        ''' first property read.
        ''' </summary>
        Public Sub New(ByVal source As ForecastingIntroduceItemImpact)

            ForecastingIntroduceItemImpactID = source.ForecastingIntroduceItemImpactID
            ForecastingIntroduceItemID = source.ForecastingIntroduceItemID
            SalesItemID = source.SalesItemID
            DateStart = source.DateStart
            DateEnd = source.DateEnd
            Scale = source.Scale
            ScaleTotalSales = source.ScaleTotalSales
            SalesItemCode = source.SalesItemCode
            SalesItemDescription = source.SalesItemDescription
            EntityID = source.EntityID
            OriginalForecastQuantity = source.OriginalForecastQuantity
            LimitedTimeOffer = source.LimitedTimeOffer
            ReverseOut = source.ReverseOut
            AboveStore = source.AboveStore
            UpdateLinkedStores = source.UpdateLinkedStores

        End Sub

#End Region

#Region " Items "

        ''' <summary>
        ''' XmlIgnore keeps this computed dictionary out of XML serialization. The property
        ''' overrides Items from the base class, so base code that reads Items receives these
        ''' fifteen entries.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
            Get

                ' The dictionary is built only when no cache exists. Callers receive the cached
                ' object itself, so edits made to it are not written back to the fields, and they
                ' are discarded when any setter clears the cache.
                If _items Is Nothing Then

                    'Add each of these values to the dictionary.
                    _items = New Dictionary(Of String, Object)
                    'Public properties

                    _items.Add("ForecastingIntroduceItemImpactID", Me._forecastingIntroduceItemImpactID)
                    ' Each value is boxed from the field at build time. A later field change shows
                    ' up only after a setter has cleared the cache, which means writes made
                    ' through the constructors' direct field assignment are included only because
                    ' _items is still Nothing then.
                    _items.Add("ForecastingIntroduceItemID", Me._forecastingIntroduceItemID)
                    _items.Add("SalesItemID", Me._salesitemid)
                    _items.Add("DateStart", Me._dateStart)
                    _items.Add("DateEnd", Me._dateEnd)
                    _items.Add("Scale", Me._scale)
                    _items.Add("ScaleTotalSales", Me._scaleTotalSales)
                    _items.Add("SalesItemCode", Me._salesItemCode)
                    _items.Add("SalesItemDescription", Me._salesItemDescription)
                    _items.Add("EntityID", Me._entityID)
                    _items.Add("OriginalForecastQuantity", Me._originalForecastQuantity)
                    _items.Add("LimitedTimeOffer", Me._limitedTimeOffer)
                    _items.Add("ReverseOut", Me._reverseOut)
                    _items.Add("AboveStore", Me._aboveStore)
                    _items.Add("UpdateLinkedStores", Me._updateLinkedStores)
                End If

                ' Repeated reads without an intervening setter return the same dictionary
                ' instance.
                Return _items

            End Get
        End Property

#End Region

#Region " Empty Instance "

        ''' <summary>
        ''' Backing field for the lazily created shared instance. Once set, it is returned to every
        ''' caller, so all callers share one object.
        ''' </summary>
        Private Shared _empty As ForecastingIntroduceItemImpact
        Public Shared ReadOnly Property Empty As ForecastingIntroduceItemImpact
            Get
                If _empty Is Nothing Then

                    ' Populating through the With block runs each setter on the new instance. The
                    ' object is assigned to _empty only after all fifteen values are in place.
                    Dim emptyInstance As New ForecastingIntroduceItemImpact
                    With emptyInstance

                        ' These are the same sentinels as the reader and dictionary fallbacks,
                        ' except that the strings use String.Empty as the dictionary path does.
                        ' SalesItemID = Long.MinValue makes ImpactItem return String.Empty for
                        ' this instance.
                        .ForecastingIntroduceItemImpactID = Long.MinValue
                        .ForecastingIntroduceItemID = Long.MinValue
                        .SalesItemID = Long.MinValue
                        .DateStart = MxConstants.DATETIME_NULL
                        .DateEnd = MxConstants.DATETIME_NULL
                        .Scale = Double.MinValue
                        .ScaleTotalSales = Double.MinValue
                        .SalesItemCode = String.Empty
                        .SalesItemDescription = String.Empty
                        .EntityID = Long.MinValue
                        .OriginalForecastQuantity = Double.MinValue
                        .LimitedTimeOffer = False
                        .ReverseOut = False
                        .AboveStore = False
                        .UpdateLinkedStores = False

                    End With
                    _empty = emptyInstance
                End If
                ' Because the shared object has public setters, a change made through Empty is
                ' seen by every later reader of Empty.
                Return _empty
            End Get
        End Property

#End Region

#Region " PropertyInformation "

        ''' <summary>
        ''' Builds a new collection on each call by looking up properties by their string names, in
        ''' the same order as the Items keys. Type.GetProperty returns Nothing for a name that
        ''' matches no public property, so a renamed property must be renamed here too.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

            Dim _propertyInformation As New RENVATEC.Utilities.PropertyInfoCollection
            Dim _type As Type = GetType(ForecastingIntroduceItemImpact)

            _propertyInformation.Add(_type.GetProperty("ForecastingIntroduceItemImpactID"))
            _propertyInformation.Add(_type.GetProperty("ForecastingIntroduceItemID"))
            _propertyInformation.Add(_type.GetProperty("SalesItemID"))
            _propertyInformation.Add(_type.GetProperty("DateStart"))
            _propertyInformation.Add(_type.GetProperty("DateEnd"))
            _propertyInformation.Add(_type.GetProperty("Scale"))
            _propertyInformation.Add(_type.GetProperty("ScaleTotalSales"))
            _propertyInformation.Add(_type.GetProperty("SalesItemCode"))
            _propertyInformation.Add(_type.GetProperty("SalesItemDescription"))
            _propertyInformation.Add(_type.GetProperty("EntityID"))
            _propertyInformation.Add(_type.GetProperty("OriginalForecastQuantity"))
            _propertyInformation.Add(_type.GetProperty("LimitedTimeOffer"))
            _propertyInformation.Add(_type.GetProperty("ReverseOut"))
            _propertyInformation.Add(_type.GetProperty("AboveStore"))
            _propertyInformation.Add(_type.GetProperty("UpdateLinkedStores"))
            Return _propertyInformation

        End Function

#End Region

        ''' <summary>
        ''' Same list as PropertyInformation minus ScaleTotalSales, OriginalForecastQuantity and
        ''' UpdateLinkedStores.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

            ' Keeps the twelve retained properties in the same relative order as
            ' PropertyInformation. As there, the names are looked up by string on every call.
            Dim _propertyInformation As New RENVATEC.Utilities.PropertyInfoCollection
            Dim _type As Type = GetType(ForecastingIntroduceItemImpact)

            _propertyInformation.Add(_type.GetProperty("ForecastingIntroduceItemImpactID"))
            _propertyInformation.Add(_type.GetProperty("ForecastingIntroduceItemID"))
            _propertyInformation.Add(_type.GetProperty("SalesItemID"))
            _propertyInformation.Add(_type.GetProperty("DateStart"))
            _propertyInformation.Add(_type.GetProperty("DateEnd"))
            _propertyInformation.Add(_type.GetProperty("Scale"))
            _propertyInformation.Add(_type.GetProperty("SalesItemCode"))
            _propertyInformation.Add(_type.GetProperty("SalesItemDescription"))
            _propertyInformation.Add(_type.GetProperty("EntityID"))
            _propertyInformation.Add(_type.GetProperty("LimitedTimeOffer"))
            _propertyInformation.Add(_type.GetProperty("ReverseOut"))
            _propertyInformation.Add(_type.GetProperty("AboveStore"))
            ' The caller owns the returned collection, because a fresh one is built on each call.
            Return _propertyInformation

        End Function

    End Class

End Namespace

' Holds one item being introduced into a forecast: a sales item, an optional copy-from sales item
' with its own date window, a scale, an introduction window and several flags. Absent values are
' marked with Int64.MinValue, Double.MinValue or MxConstants.DATETIME_NULL. Instances come from a
' data reader row, a name-keyed dictionary, another instance or explicit values, and Empty
' supplies one shared instance holding the sentinels. Each setter of the 24 stored fields drops
' the cached Items dictionary, which is rebuilt from the fields on its next read.
' UpdateEditableValues pulls the user-editable fields from another instance, and
' AddToAdjustmentInfo places this instance in an adjustment's IntroduceItems list, replacing older
' entries with the same ID.
Imports RENVATEC.Utilities

Namespace Projections
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' The business object for promotions
    ''' </summary>
    ''' <remarks>
    ''' Custom serializer adjusts for missing data.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    <Serializable()> _
    Public Class ForecastingIntroduceItem
        Inherits MxBusinessObject


        ''' <summary>
        ''' Kept apart from the 24 stored fields: it is not in Items, PropertyInformation,
        ''' ReaderPropertyInformation or any constructor, and its setter leaves the Items cache
        ''' alone, so code that copies an item must carry it over by hand.
        ''' </summary>
        Private _entityIds As List(Of Int64)
        ''' <summary>
        ''' Like _entityIds, this list is outside Items and the constructors, and starts as Nothing
        ''' on every construction path.
        ''' </summary>
        Private _forecastingIntroduceItemImpacts As ForecastingIntroduceItemImpactList


#Region " Properties "


        ''' <summary>
        ''' True whenever the copy ID is anything other than Int64.MinValue, so 0 counts as an
        ''' existing copy item. UpdateEditableValues turns 0 into the sentinel, but the setter and
        ''' both value constructors store 0 as given. An instance from New() therefore reports True
        ''' here until CopySalesItemID is set to Int64.MinValue.
        ''' </summary>
        Public ReadOnly Property SimilarItemExists() As Boolean
            Get
                Return Me._copySalesItemID <> Int64.MinValue
            End Get
        End Property

        ''' <summary>
        ''' Gives "Name - Code: Description"; for example Name "Spring", code "A1" and description
        ''' "Cola" give "Spring - A1: Cola". Only Int64.MinValue counts as no sales item. A
        ''' SalesItemID of 0, the reader, dictionary and Empty default, still produces the formatted
        ''' text, and String.Format prints any Nothing part as empty.
        ''' </summary>
        Public ReadOnly Property PromotionItemDescription() As String
            Get
                If Me.SalesItemID = Int64.MinValue Then
                    Return String.Empty
                End If
                Return String.Format("{0} - {1}: {2}", Me.Name, Me.SalesItemCode, Me.SalesItemDescription)
            End Get
        End Property

        ''' <summary>
        ''' Same guard as PromotionItemDescription without the name, so code "A1" and description
        ''' "Cola" give "A1: Cola".
        ''' </summary>
        Public ReadOnly Property PromotionItem() As String
            Get
                If Me.SalesItemID = Int64.MinValue Then
                    Return String.Empty
                End If
                Return String.Format("{0}: {1}", Me.SalesItemCode, Me.SalesItemDescription)
            End Get
        End Property

        Public ReadOnly Property PromotionItemSummary() As String
            Get
                If Me.SalesItemID = Int64.MinValue Then
                    Return String.Empty
                End If
                ' {2:d} and {3:d} use the short date pattern of the current culture, and {4:f2}
                ' rounds Scale to two decimals. For example code "A1", description "Cola" and
                ' Scale 1.5 give "A1:Cola:<start>:<end>:1.50". Dates still at DATETIME_NULL are
                ' formatted like any other date.
                Return String.Format("{0}:{1}:{2:d}:{3:d}:{4:f2}",
                                     Me.SalesItemCode, Me.SalesItemDescription, Me.IntroduceDateStart, Me.IntroduceDateEnd, Me.Scale)
            End Get
        End Property

        ''' <summary>
        ''' Text for the copy-from sales item, empty when CopySalesItemID is Int64.MinValue;
        ''' otherwise code "B7" and description "Lemonade" give "B7: Lemonade".
        ''' </summary>
        Public ReadOnly Property MirrorItem() As String
            Get
                If Me.CopySalesItemID = Int64.MinValue Then
                    Return String.Empty
                End If
                Return String.Format("{0}: {1}", Me.CopySalesItemCode, Me.CopySalesItemDescription)
            End Get
        End Property


        ''' <summary>
        ''' Gets or sets the EntityIDs value.
        ''' </summary>
        Public Property EntityIDs() As List(Of Int64)
            Get
                ' Returns the stored list itself, so callers that add to it change this item's
                ' list.
                Return _entityIds
            End Get
            Set(ByVal Value As List(Of Int64))
                ' Only the reference is stored, so later changes the caller makes to the same list
                ' show through here.
                _entityIds = Value
            End Set
        End Property


        ''' <summary>
        ''' Gets or sets the ForecastingIntroduceItemImpacts value.
        ''' </summary>
        Public Property ForecastingIntroduceItemImpacts() As ForecastingIntroduceItemImpactList
            Get
                Return _forecastingIntroduceItemImpacts
            End Get
            Set(ByVal Value As ForecastingIntroduceItemImpactList)
                ' Stored by reference with no effect on _items, since the impacts are not part of
                ' that dictionary.
                _forecastingIntroduceItemImpacts = Value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Used with adding a new ForecastingIntroduceItem, ensures all needed values are updated
        ''' </summary>
        Public Sub UpdateEditableValues(forecastItem As ForecastingIntroduceItem)
            ' Only the editable values are taken from forecastItem. EntityID, the codes and
            ' descriptions, ScaleTotalSales, the copy-from and creator IDs, the flags other than
            ' LimitedTimeOffer and ReverseOut, EntityName and UpdateLinkedStores keep their
            ' current values on this instance. Fields are written directly rather than through the
            ' setters, so the Items dictionary is cleared at the end.
            With forecastItem
                Me._name = .Name
                ' The ID is taken as well, so this instance then matches the source item's entries
                ' when AddToAdjustmentInfo removes by ID.
                Me._forecastingIntroduceItemID = .ForecastingIntroduceItemID
                Me._salesItemID = .SalesItemID
                ' A copy ID of 0 on the edited item means no copy item and becomes Int64.MinValue,
                ' so SimilarItemExists turns False and MirrorItem returns empty. Any other value,
                ' Int64.MinValue included, is copied unchanged together with its dates.
                Me._copySalesItemID = If(.CopySalesItemID = 0L, Int64.MinValue, .CopySalesItemID)
                ' The copy dates use the same test, so a source with copy ID 0 leaves both dates
                ' at DATETIME_NULL whatever dates it held, and no window stays behind without a
                ' copy item.
                Me._copyDateStart = If(.CopySalesItemID = 0L, MxConstants.DATETIME_NULL, .CopyDateStart)
                Me._copyDateEnd = If(.CopySalesItemID = 0L, MxConstants.DATETIME_NULL, .CopyDateEnd)
                ' Scale and the introduction window are copied as they are, with no range or order
                ' check between start and end.
                Me._scale = .Scale
                Me._introduceDateStart = .IntroduceDateStart
                Me._introduceDateEnd = .IntroduceDateEnd
                Me._limitedTimeOffer = .LimitedTimeOffer
                Me._reverseOut = .ReverseOut
            End With
            _items = Nothing
        End Sub


        ''' <summary>
        ''' info and its IntroduceItems list must already exist; if either is Nothing the call
        ''' throws before the list is changed.
        ''' </summary>
        Public Sub AddToAdjustmentInfo(ByVal info As ForecastingAdjustmentInfo)
            ' Any entry already holding this ID is removed before this instance is added, so the
            ' list keeps one entry per ID and this item ends up last. Unsaved items loaded without
            ' an ID all carry Int64.MinValue, so for them only this same instance is replaced.
            ' The list holds this instance itself, so later edits to it show through.
            info.IntroduceItems.RemoveAll(Function(x) x Is Me OrElse (Me.ForecastingIntroduceItemID <> Int64.MinValue AndAlso x.ForecastingIntroduceItemID = Me.ForecastingIntroduceItemID))
            ' Worked case: with entries whose IDs are 5, 8 and 5 and this item's ID 5, RemoveAll
            ' drops both 5s, and after Add the list holds the 8 entry followed by this instance.
            info.IntroduceItems.Add(Me)
        End Sub


#Region " Public Properties "

        ''' <summary>
        ''' Like each setter below, this writes the field and then sets _items to Nothing, so the
        ''' next read of Items rebuilds it. A stored property added later without this step would
        ''' leave Items showing its old value.
        ''' </summary>
        Public Overridable Property ForecastingIntroduceItemID As Long
            Get
                Return _forecastingIntroduceItemID
            End Get
            Set(ByVal value As Long)
                _forecastingIntroduceItemID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Name As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property EntityID As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                _entityID = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Only Int64.MinValue here empties the three PromotionItem texts; 0 does not.
        ''' </summary>
        Public Overridable Property SalesItemID As Long
            Get
                Return _salesItemID
            End Get
            Set(ByVal value As Long)
                _salesItemID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CopySalesItemID As Long
            Get
                Return _copySalesItemID
            End Get
            Set(ByVal value As Long)
                ' A 0 written here stays 0; only UpdateEditableValues maps it to Int64.MinValue.
                ' So setting 0 makes SimilarItemExists True.
                _copySalesItemID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CopyDateStart As Date
            Get
                Return _copyDateStart
            End Get
            Set(ByVal value As Date)
                _copyDateStart = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CopyDateEnd As Date
            Get
                Return _copyDateEnd
            End Get
            Set(ByVal value As Date)
                _copyDateEnd = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Scale As Double
            Get
                Return _scale
            End Get
            Set(ByVal value As Double)
                _scale = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the ScaleTotalSales value
        ''' </summary>
        Public Overridable Property ScaleTotalSales As Double
            Get
                Return _scaleTotalSales
            End Get
            Set(ByVal value As Double)
                ' UpdateEditableValues keeps the existing value and ReaderPropertyInformation
                ' leaves it out, so it changes only through this setter or a constructor.
                _scaleTotalSales = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property IntroduceDateStart As Date
            Get
                Return _introduceDateStart
            End Get
            Set(ByVal value As Date)
                _introduceDateStart = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property IntroduceDateEnd As Date
            Get
                Return _introduceDateEnd
            End Get
            Set(ByVal value As Date)
                _introduceDateEnd = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SalesItemCode As String
            Get
                Return _salesItemCode
            End Get
            Set(ByVal value As String)
                _salesItemCode = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SalesItemDescription As String
            Get
                Return _salesItemDescription
            End Get
            Set(ByVal value As String)
                _salesItemDescription = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CopySalesItemCode As String
            Get
                Return _copySalesItemCode
            End Get
            Set(ByVal value As String)
                _copySalesItemCode = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CopySalesItemDescription As String
            Get
                Return _copySalesItemDescription
            End Get
            Set(ByVal value As String)
                _copySalesItemDescription = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CopyFromForecastingIntroduceItemID As Long
            Get
                Return _copyFromForecastingIntroduceItemID
            End Get
            Set(ByVal value As Long)
                ' Kept unchanged by UpdateEditableValues, as is CreatedByEntityID, and both fall
                ' back to Int64.MinValue in the reader and dictionary constructors and in Empty.
                _copyFromForecastingIntroduceItemID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CreatedByEntityID As Long
            Get
                Return _createdByEntityID
            End Get
            Set(ByVal value As Long)
                _createdByEntityID = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Gets or Sets the IsItemInserted value.
        ''' </summary>
        Public Overridable Property IsItemInserted As Boolean
            Get
                Return _isItemInserted
            End Get
            Set(ByVal value As Boolean)
                ' The field initializer, the reader and dictionary fallbacks and Empty all give
                ' True here. Only the full constructor and this setter can start an item as False.
                _isItemInserted = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' This value is only used to display the original 
        ''' </summary>
        Public Overridable Property OriginalForecastQuantity As Double
            Get
                Return _originalForecastQuantity
            End Get
            Set(ByVal value As Double)
                ' Falls back to Double.MinValue in the reader and dictionary constructors and in
                ' Empty, and UpdateEditableValues leaves it as it was.
                _originalForecastQuantity = value
                _items = Nothing
            End Set
        End Property


        ''' <summary>
        ''' Gets or Sets the AboveStore value.
        ''' </summary>
        Public Overridable Property AboveStore As Boolean
            Get
                Return _aboveStore
            End Get
            Set(ByVal value As Boolean)
                ' Carried by Items, PropertyInformation, ReaderPropertyInformation and the copy
                ' constructor, but kept unchanged by UpdateEditableValues.
                _aboveStore = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Gets or Sets the LimitedTimeOffer value.
        ''' </summary>
        Public Overridable Property LimitedTimeOffer As Boolean
            Get
                Return _limitedTimeOffer
            End Get
            Set(ByVal value As Boolean)
                _limitedTimeOffer = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Gets or Sets the ReverseOut value.
        ''' </summary>
        Public Overridable Property ReverseOut As Boolean
            Get
                Return _reverseOut
            End Get
            Set(ByVal value As Boolean)
                _reverseOut = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the EntityName value.
        ''' </summary>
        Public Overridable Property EntityName As String
            Get
                Return _entityName
            End Get
            Set(ByVal value As String)
                ' The reader constructor can leave this Nothing, while the dictionary constructor
                ' and Empty give String.Empty.
                _entityName = value
                _items = Nothing
            End Set
        End Property


        ''' <summary>
        ''' Gets or sets the UpdateLinkedStores value.
        ''' </summary>
        Public Overridable Property UpdateLinkedStores As Boolean
            Get
                Return _updateLinkedStores
            End Get
            Set(ByVal value As Boolean)
                ' Carried by Items, PropertyInformation and the copy constructor like the other
                ' fields, and kept unchanged by UpdateEditableValues.
                _updateLinkedStores = value
                _items = Nothing
            End Set
        End Property

#End Region

#Region " Constructors "
        ''' <summary>
        ''' Only EntityID, SalesItemID and IsItemInserted have initializers (0, 0 and True). Every
        ''' other field keeps its type default, so the ID fields are 0 rather than Int64.MinValue,
        ''' strings are Nothing and dates are the default Date, which differs from Empty. Because an
        ''' ID of 0 is not exempt in AddToAdjustmentInfo, two such items replace each other there.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Every value is stored exactly as passed, with no sentinel mapping, so callers pass
        ''' Int64.MinValue, Double.MinValue or MxConstants.DATETIME_NULL themselves for absent
        ''' values. The two lists stay Nothing, and _items is already Nothing on a new instance.
        ''' </summary>
        Public Sub New _
            (ByVal forecastingIntroduceItemID As Long, _
             ByVal name As String, _
             ByVal entityID As Long, _
             ByVal salesItemID As Long, _
             ByVal copySalesItemID As Long, _
             ByVal copyDateStart As Date, _
             ByVal copyDateEnd As Date, _
             ByVal scale As Double, _
             ByVal scaleTotalSales As Double, _
             ByVal introduceDateStart As Date, _
             ByVal introduceDateEnd As Date, _
             ByVal salesItemCode As String, _
             ByVal salesItemDescription As String, _
             ByVal copySalesItemCode As String, _
             ByVal copySalesItemDescription As String, _
             ByVal copyFromForecastingIntroduceItemID As Long, _
             ByVal createdByEntityID As Long, _
             ByVal isItemInserted As Boolean, _
             ByVal originalForecastQuantity As Double, _
             ByVal aboveStore As Boolean, _
             ByVal limitedTimeOffer As Boolean, _
             ByVal reverseOut As Boolean, _
             ByVal entityName As String, _
             ByVal updateLinkedStores As Boolean)

            Me._forecastingIntroduceItemID = forecastingIntroduceItemID
            Me._name = name
            Me._entityID = entityID
            Me._salesItemID = salesItemID
            Me._copySalesItemID = copySalesItemID
            Me._copyDateStart = copyDateStart
            Me._copyDateEnd = copyDateEnd
            Me._scale = scale
            Me._scaleTotalSales = scaleTotalSales
            Me._introduceDateStart = introduceDateStart
            Me._introduceDateEnd = introduceDateEnd
            Me._salesItemCode = salesItemCode
            Me._salesItemDescription = salesItemDescription
            Me._copySalesItemCode = copySalesItemCode
            Me._copySalesItemDescription = copySalesItemDescription
            Me._copyFromForecastingIntroduceItemID = copyFromForecastingIntroduceItemID
            Me._createdByEntityID = createdByEntityID
            Me._isItemInserted = isItemInserted
            Me._originalForecastQuantity = originalForecastQuantity
            Me._aboveStore = aboveStore
            Me._limitedTimeOffer = limitedTimeOffer
            Me._reverseOut = reverseOut
            Me._entityName = entityName
            Me._updateLinkedStores = updateLinkedStores
        End Sub
        ''' <summary>
        ''' Nothing here calls Read, so the caller positions the reader on the row to load. By
        ''' default the reader is closed afterwards. Pass False when more rows are to be read from
        ''' the same reader. Missing strings come back as Nothing here, while the dictionary
        ''' constructor gives String.Empty.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            ' Each column is looked up by name with the last argument as its fallback. Apart from
            ' the strings, the fallbacks are Empty's values: Int64.MinValue for the three item IDs
            ' and the copy and creator IDs, 0 for EntityID and SalesItemID, Double.MinValue for
            ' the numbers and DATETIME_NULL for the dates.
            Me._forecastingIntroduceItemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastingIntroduceItemID", [Int64].MinValue)
            Me._name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", CType(Nothing, System.String))
            Me._entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", 0L)
            Me._salesItemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SalesItemID", 0L)
            Me._copySalesItemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "CopySalesItemID", [Int64].MinValue)
            Me._copyDateStart = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "CopyDateStart", MxConstants.DATETIME_NULL)
            Me._copyDateEnd = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "CopyDateEnd", MxConstants.DATETIME_NULL)
            Me._scale = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Scale", [Double].MinValue)
            Me._scaleTotalSales = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ScaleTotalSales", [Double].MinValue)
            Me._introduceDateStart = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "IntroduceDateStart", MxConstants.DATETIME_NULL)
            Me._introduceDateEnd = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "IntroduceDateEnd", MxConstants.DATETIME_NULL)
            Me._salesItemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemCode", CType(Nothing, System.String))
            Me._salesItemDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemDescription", CType(Nothing, System.String))
            Me._copySalesItemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CopySalesItemCode", CType(Nothing, System.String))
            Me._copySalesItemDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CopySalesItemDescription", CType(Nothing, System.String))
            Me._copyFromForecastingIntroduceItemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "CopyFromForecastingIntroduceItemID", [Int64].MinValue)
            Me._createdByEntityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "CreatedByEntityID", [Int64].MinValue)
            ' IsItemInserted is the only flag whose fallback is True; AboveStore,
            ' LimitedTimeOffer, ReverseOut and UpdateLinkedStores fall back to False.
            Me._isItemInserted = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IsItemInserted", True)
            Me._originalForecastQuantity = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "OriginalForecastQuantity", [Double].MinValue)
            Me._aboveStore = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "AboveStore", False)
            Me._limitedTimeOffer = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "LimitedTimeOffer", False)
            Me._reverseOut = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "ReverseOut", False)
            Me._entityName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EntityName", CType(Nothing, String))
            Me._updateLinkedStores = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "UpdateLinkedStores", False)

            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Missing keys take the same defaults as Empty.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' The keys read here are the same 24 names that Items writes, each with a matching
            ' type, so an item's Items dictionary can be passed here to rebuild its stored fields.
            ' EntityIDs and ForecastingIntroduceItemImpacts are not carried this way.
            Me._forecastingIntroduceItemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastingIntroduceItemID", [Int64].MinValue)
            Me._name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
            Me._entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", 0L)
            Me._salesItemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", 0L)
            Me._copySalesItemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "CopySalesItemID", [Int64].MinValue)
            Me._copyDateStart = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "CopyDateStart", MxConstants.DATETIME_NULL)
            Me._copyDateEnd = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "CopyDateEnd", MxConstants.DATETIME_NULL)
            Me._scale = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Scale", [Double].MinValue)
            Me._scaleTotalSales = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ScaleTotalSales", [Double].MinValue)
            Me._introduceDateStart = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "IntroduceDateStart", MxConstants.DATETIME_NULL)
            Me._introduceDateEnd = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "IntroduceDateEnd", MxConstants.DATETIME_NULL)
            Me._salesItemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemCode", String.Empty)
            Me._salesItemDescription = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemDescription", String.Empty)
            Me._copySalesItemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CopySalesItemCode", String.Empty)
            Me._copySalesItemDescription = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CopySalesItemDescription", String.Empty)
            Me._copyFromForecastingIntroduceItemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "CopyFromForecastingIntroduceItemID", [Int64].MinValue)
            Me._createdByEntityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "CreatedByEntityID", [Int64].MinValue)
            Me._isItemInserted = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsItemInserted", True)
            Me._originalForecastQuantity = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "OriginalForecastQuantity", [Double].MinValue)
            Me._aboveStore = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "AboveStore", False)
            Me._limitedTimeOffer = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "LimitedTimeOffer", False)
            Me._reverseOut = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "ReverseOut", False)
            Me._entityName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
            Me._updateLinkedStores = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateLinkedStores", False)
        End Sub
        ''' <summary>
        ''' Initializes a new instance of the <see cref="ForecastingIntroduceItem"/> class.
        ''' </summary>
        ''' <param name="source">a <see cref="ForecastingIntroduceItem"/> instance.</param>
        Public Sub New(ByVal source As ForecastingIntroduceItem)
            ' Each value goes through its setter, which also resets _items, still Nothing on a new
            ' instance. Only the 24 stored fields are copied; EntityIDs and
            ' ForecastingIntroduceItemImpacts stay Nothing, and a Nothing source throws here.
            Me.ForecastingIntroduceItemID = source.ForecastingIntroduceItemID
            Me.Name = source.Name
            Me.EntityID = source.EntityID
            Me.SalesItemID = source.SalesItemID
            Me.CopySalesItemID = source.CopySalesItemID
            Me.CopyDateStart = source.CopyDateStart
            Me.CopyDateEnd = source.CopyDateEnd
            Me.Scale = source.Scale
            Me.ScaleTotalSales = source.ScaleTotalSales
            Me.IntroduceDateStart = source.IntroduceDateStart
            Me.IntroduceDateEnd = source.IntroduceDateEnd
            Me.SalesItemCode = source.SalesItemCode
            Me.SalesItemDescription = source.SalesItemDescription
            Me.CopySalesItemCode = source.CopySalesItemCode
            Me.CopySalesItemDescription = source.CopySalesItemDescription
            Me.CopyFromForecastingIntroduceItemID = source.CopyFromForecastingIntroduceItemID
            Me.CreatedByEntityID = source.CreatedByEntityID
            Me.IsItemInserted = source.IsItemInserted
            Me.OriginalForecastQuantity = source.OriginalForecastQuantity
            Me.AboveStore = source.AboveStore
            Me.LimitedTimeOffer = source.LimitedTimeOffer
            Me.ReverseOut = source.ReverseOut
            Me.EntityName = source.EntityName
            Me.UpdateLinkedStores = source.UpdateLinkedStores
        End Sub
#End Region


#Region " Methods  "
        ''' <summary>
        ''' XmlIgnore keeps this dictionary out of XML serialization, so only the properties
        ''' themselves are written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built on first read and reused until a setter or UpdateEditableValues sets
                ' _items to Nothing. The values are boxed copies of the fields taken at build
                ' time, so writing into the returned dictionary changes no field. Sentinels such
                ' as Int64.MinValue appear as they are.
                If _items Is Nothing Then
                    _items = New System.Collections.Generic.Dictionary(Of String, Object)

                    ' The keys are the property names, in the same sequence as
                    ' PropertyInformation, and the dictionary constructor reads these same keys.
                    _items.Add("ForecastingIntroduceItemID", Me._forecastingIntroduceItemID)
                    _items.Add("Name", Me._name)
                    _items.Add("EntityID", Me._entityID)
                    _items.Add("SalesItemID", Me._salesItemID)
                    _items.Add("CopySalesItemID", Me._copySalesItemID)
                    _items.Add("CopyDateStart", Me._copyDateStart)
                    _items.Add("CopyDateEnd", Me._copyDateEnd)
                    _items.Add("Scale", Me._scale)
                    _items.Add("ScaleTotalSales", Me._scaleTotalSales)
                    _items.Add("IntroduceDateStart", Me._introduceDateStart)
                    _items.Add("IntroduceDateEnd", Me._introduceDateEnd)
                    _items.Add("SalesItemCode", Me._salesItemCode)
                    _items.Add("SalesItemDescription", Me._salesItemDescription)
                    _items.Add("CopySalesItemCode", Me._copySalesItemCode)
                    _items.Add("CopySalesItemDescription", Me._copySalesItemDescription)
                    _items.Add("CopyFromForecastingIntroduceItemID", Me._copyFromForecastingIntroduceItemID)
                    _items.Add("CreatedByEntityID", Me._createdByEntityID)
                    _items.Add("IsItemInserted", Me._isItemInserted)
                    _items.Add("OriginalForecastQuantity", Me._originalForecastQuantity)
                    _items.Add("AboveStore", Me._aboveStore)
                    _items.Add("LimitedTimeOffer", Me._limitedTimeOffer)
                    _items.Add("ReverseOut", Me._reverseOut)
                    _items.Add("EntityName", Me._entityName)
                    _items.Add("UpdateLinkedStores", Me._updateLinkedStores)
                End If
                Return _items
            End Get
        End Property

        Public Shared ReadOnly Property Empty() As ForecastingIntroduceItem
            Get

                ' Created on first read and then shared, so every call returns the same instance
                ' and a property set on it is seen by every later caller. Its values are the
                ' fallbacks used by the dictionary constructor.
                If _empty Is Nothing Then
                    _empty = New ForecastingIntroduceItem()
                    With _empty
                        ' Filled through the setters, so Empty's own Items cache is cleared as
                        ' each value is set and built from these values on first use.
                        .ForecastingIntroduceItemID = [Int64].MinValue
                        .Name = String.Empty
                        .EntityID = 0L
                        .SalesItemID = 0L
                        .CopySalesItemID = [Int64].MinValue
                        .CopyDateStart = MxConstants.DATETIME_NULL
                        .CopyDateEnd = MxConstants.DATETIME_NULL
                        .Scale = [Double].MinValue
                        .ScaleTotalSales = [Double].MinValue
                        .IntroduceDateStart = MxConstants.DATETIME_NULL
                        .IntroduceDateEnd = MxConstants.DATETIME_NULL
                        .SalesItemCode = String.Empty
                        .SalesItemDescription = String.Empty
                        .CopySalesItemCode = String.Empty
                        .CopySalesItemDescription = String.Empty
                        .CopyFromForecastingIntroduceItemID = [Int64].MinValue
                        .CreatedByEntityID = [Int64].MinValue
                        .IsItemInserted = True
                        .OriginalForecastQuantity = [Double].MinValue
                        .AboveStore = False
                        .LimitedTimeOffer = False
                        .ReverseOut = False
                        .EntityName = String.Empty
                        .UpdateLinkedStores = False
                    End With
                End If

                Return _empty

            End Get
        End Property

        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' Each property is found by name through reflection. Type.GetProperty returns Nothing
            ' when no public property has that name, so renaming a property without changing its
            ' string here passes Nothing to Add.
            Dim info As New PropertyInfoCollection()
            Dim type As Type = GetType(ForecastingIntroduceItem)
            info.Add(type.GetProperty("ForecastingIntroduceItemID"))
            info.Add(type.GetProperty("Name"))
            info.Add(type.GetProperty("EntityID"))
            info.Add(type.GetProperty("SalesItemID"))
            info.Add(type.GetProperty("CopySalesItemID"))
            info.Add(type.GetProperty("CopyDateStart"))
            info.Add(type.GetProperty("CopyDateEnd"))
            info.Add(type.GetProperty("Scale"))
            info.Add(type.GetProperty("ScaleTotalSales"))
            info.Add(type.GetProperty("IntroduceDateStart"))
            info.Add(type.GetProperty("IntroduceDateEnd"))
            info.Add(type.GetProperty("SalesItemCode"))
            info.Add(type.GetProperty("SalesItemDescription"))
            info.Add(type.GetProperty("CopySalesItemCode"))
            info.Add(type.GetProperty("CopySalesItemDescription"))
            info.Add(type.GetProperty("CopyFromForecastingIntroduceItemID"))
            info.Add(type.GetProperty("CreatedByEntityID"))
            info.Add(type.GetProperty("IsItemInserted"))
            info.Add(type.GetProperty("OriginalForecastQuantity"))
            info.Add(type.GetProperty("AboveStore"))
            info.Add(type.GetProperty("LimitedTimeOffer"))
            info.Add(type.GetProperty("ReverseOut"))
            info.Add(type.GetProperty("EntityName"))
            info.Add(type.GetProperty("UpdateLinkedStores"))
            Return info
        End Function

        ''' <summary>
        ''' This omits ScaleTotalSales, OriginalForecastQuantity and UpdateLinkedStores.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Same lookups as PropertyInformation, in the same relative order, with three of them
            ' left out.
            Dim info As New PropertyInfoCollection()
            Dim type As Type = GetType(ForecastingIntroduceItem)
            info.Add(type.GetProperty("ForecastingIntroduceItemID"))
            info.Add(type.GetProperty("Name"))
            info.Add(type.GetProperty("EntityID"))
            info.Add(type.GetProperty("SalesItemID"))
            info.Add(type.GetProperty("CopySalesItemID"))
            info.Add(type.GetProperty("CopyDateStart"))
            info.Add(type.GetProperty("CopyDateEnd"))
            info.Add(type.GetProperty("Scale"))
            info.Add(type.GetProperty("IntroduceDateStart"))
            info.Add(type.GetProperty("IntroduceDateEnd"))
            info.Add(type.GetProperty("SalesItemCode"))
            info.Add(type.GetProperty("SalesItemDescription"))
            info.Add(type.GetProperty("CopySalesItemCode"))
            info.Add(type.GetProperty("CopySalesItemDescription"))
            info.Add(type.GetProperty("CopyFromForecastingIntroduceItemID"))
            info.Add(type.GetProperty("CreatedByEntityID"))
            info.Add(type.GetProperty("IsItemInserted"))
            info.Add(type.GetProperty("AboveStore"))
            info.Add(type.GetProperty("LimitedTimeOffer"))
            info.Add(type.GetProperty("ReverseOut"))
            info.Add(type.GetProperty("EntityName"))
            Return info
        End Function
#End Region


#Region " Private Members "
        ''' <summary>
        ''' DebuggerBrowsable Never hides each backing field from the debugger's variable windows,
        ''' so only the matching property shows there.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _forecastingIntroduceItemID As [Int64]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _name As [String]
        ''' <summary>
        ''' This initializer and the ones for _salesItemID and _isItemInserted are the only starting
        ''' values the parameterless constructor gets; other fields keep type defaults.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As [Int64] = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesItemID As [Int64] = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _copySalesItemID As [Int64]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _copyDateStart As [DateTime]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _copyDateEnd As [DateTime]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _scale As [Double]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _scaleTotalSales As [Double]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _introduceDateStart As [DateTime]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _introduceDateEnd As [DateTime]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesItemCode As [String]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesItemDescription As [String]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _copySalesItemCode As [String]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _copySalesItemDescription As [String]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _copyFromForecastingIntroduceItemID As [Int64]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _createdByEntityID As [Int64]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _isItemInserted As Boolean = True
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _originalForecastQuantity As [Double]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _aboveStore As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _limitedTimeOffer As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _reverseOut As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityName As [String]
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _updateLinkedStores As Boolean
        ''' <summary>
        ''' Shared by all instances and filled on first read of Empty; it stays Nothing until then.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As ForecastingIntroduceItem
        ''' <summary>
        ''' Cache behind Items; Nothing means it is rebuilt on the next read. Every setter of the 24
        ''' stored fields and UpdateEditableValues reset it, and unlike the fields above it has no
        ''' DebuggerBrowsable attribute.
        ''' </summary>
        Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

    End Class
End Namespace

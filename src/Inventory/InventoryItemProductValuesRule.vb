' Holds one set of per-item product values (conversion rate, pieces per case, cook cycle, alias,
' pan counts, sort order, display color, bulk-prep flag and comments) as an entity. It can be
' built from arguments, from a key/value dictionary, or taken as a shared Empty instance. Each
' property setter writes its field only when the value differs, drops the cached Items dictionary
' so the next read rebuilds it from the fields, and raises OnPropertyChanged. Items and
' PropertyInformation expose the same twelve names in the same order, and the list type passes
' ReaderPropertyInformation to a data reader over these objects.
Imports Brinofen.BusinessObjects.Inventory
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace Inventory
''' <summary>
''' The dictionary constructor and Empty use each numeric type's MinValue to mean unset, while the
''' parameterless constructor leaves those fields at zero, so a zero is an ordinary value and not
''' the unset marker.
''' </summary>
<Serializable()> Public Class InventoryItemProductValuesRule
    Inherits EntityBase

    ''' <summary>
    ''' Only the field initializers give values here, and VB runs them after MyBase.New: PanCounts
    ''' gets a new empty list, DisplayColor gets "#000000" and BulkPrepItem gets False. The numeric
    ''' fields stay at zero and the other strings stay Nothing.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so no comparison is made and no OnPropertyChanged is raised.
    ''' panCounts is kept by reference, so later changes to the caller's list show through
    ''' PanCounts, and the list made by the field initializer is dropped.
    ''' </summary>
    Sub New(ByVal inventoryItemProductRuleId As Integer, ByVal itemId As Long, ByVal conversionRate As Double, ByVal pieceCountPerCase As Integer, ByVal pieceCountPerCaseComments As String, ByVal cookCylceInMinutes As Decimal, ByVal [alias] As String, ByVal panCounts As InventoryItemPanCountList, ByVal sortOrder As Integer, ByVal displayColor As String, ByVal bulkPrepItem As Boolean, ByVal generalComments As String)
        MyBase.New()
        _inventoryItemProductRuleId = inventoryItemProductRuleId
        _itemId = itemId
        _conversionRate = conversionRate
        _pieceCountPerCase = pieceCountPerCase
        _pieceCountPerCaseComments = pieceCountPerCaseComments
        _cookCylceInMinutes = cookCylceInMinutes
        _alias = [alias]
        _panCounts = panCounts
        _sortOrder = sortOrder
        _displayColor = displayColor
        _bulkPrepItem = bulkPrepItem
        _generalComments = generalComments
    End Sub

    ''' <summary>
    ''' The fallback passed for each key is the same value Empty assigns. The key names are the ones
    ''' Items writes, including the CookCylceInMinutes spelling, so renaming a key on one side alone
    ''' breaks the match between the two.
    ''' </summary>
    Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        _inventoryItemProductRuleId = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryItemProductRuleId", Integer.MinValue)
        _itemId = DataHelper.TryGetValueFromDictionary(dictionary, "ItemId", Long.MinValue)
        _conversionRate = DataHelper.TryGetValueFromDictionary(dictionary, "ConversionRate", Double.MinValue)
        _pieceCountPerCase = DataHelper.TryGetValueFromDictionary(dictionary, "PieceCountPerCase", Integer.MinValue)
        _pieceCountPerCaseComments = DataHelper.TryGetValueFromDictionary(dictionary, "PieceCountPerCaseComments", String.Empty)
        _cookCylceInMinutes = DataHelper.TryGetValueFromDictionary(dictionary, "CookCylceInMinutes", Decimal.MinValue)
        _alias = DataHelper.TryGetValueFromDictionary(dictionary, "Alias", String.Empty)
        _panCounts = DataHelper.TryGetValueFromDictionary(dictionary, "PanCounts", New InventoryItemPanCountList)
        _sortOrder = DataHelper.TryGetValueFromDictionary(dictionary, "SortOrder", Integer.MinValue)
        _displayColor = DataHelper.TryGetValueFromDictionary(dictionary, "DisplayColor", "#000000")
        _bulkPrepItem = DataHelper.TryGetValueFromDictionary(dictionary, "BulkPrepItem", False)
        _generalComments = DataHelper.TryGetValueFromDictionary(dictionary, "GeneralComments", String.Empty)
    End Sub


    ' read only property
    Private Shared _empty As InventoryItemProductValuesRule
    ''' <summary>
    ''' Built once on first read and then shared by every caller, so setting a property on Empty
    ''' changes it for all of them. It is filled through the setters, so events fire only for fields
    ''' that change: InventoryItemProductRuleId goes from 0 to Integer.MinValue and notifies, but
    ''' DisplayColor is already "#000000" and BulkPrepItem already False, so those two setters do
    ''' nothing.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As InventoryItemProductValuesRule
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New InventoryItemProductValuesRule
                With emptyInstance
                    .InventoryItemProductRuleId = Integer.MinValue
                    .ItemId = Long.MinValue
                    .ConversionRate = Double.MinValue
                    .PieceCountPerCase = Integer.MinValue
                    .PieceCountPerCaseComments = String.Empty
                    .CookCylceInMinutes = Decimal.MinValue
                    .Alias = String.Empty
                    .PanCounts = New InventoryItemPanCountList
                    .SortOrder = Integer.MinValue
                    .DisplayColor = "#000000"
                    .BulkPrepItem = False
                    .GeneralComments = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Built lazily from the current fields and cached; every setter sets _items to Nothing when it
    ''' stores a new value, so the next read rebuilds it. The value fields are boxed when the
    ''' dictionary is built. PanCounts is stored as the list reference itself, so items added to
    ''' that list show here without a rebuild. XmlIgnore keeps it out of XML serialization.
    ''' </summary>
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("InventoryItemProductRuleId", _inventoryItemProductRuleId)
                _items.Add("ItemId", _itemId)
                _items.Add("ConversionRate", _conversionRate)
                _items.Add("PieceCountPerCase", _pieceCountPerCase)
                _items.Add("PieceCountPerCaseComments", _pieceCountPerCaseComments)
                _items.Add("CookCylceInMinutes", _cookCylceInMinutes)
                _items.Add("Alias", _alias)
                _items.Add("PanCounts", _panCounts)
                _items.Add("SortOrder", _sortOrder)
                _items.Add("DisplayColor", _displayColor)
                _items.Add("BulkPrepItem", _bulkPrepItem)
                _items.Add("GeneralComments", _generalComments)
            End If
            Return _items
        End Get
    End Property


    Private _inventoryItemProductRuleId As Integer
    Public Overridable Property InventoryItemProductRuleId() As Integer
        Get
            Return _inventoryItemProductRuleId
        End Get
        Set(ByVal value As Integer)
            ' For a value-type property, CObj always boxes to a non-Nothing object, so the first
            ' and third tests never hold and only Equals decides. Setting 5 over 5 does nothing;
            ' setting 6 over 5 stores it, clears the Items cache and raises OnPropertyChanged.
            If (CObj(_inventoryItemProductRuleId) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _inventoryItemProductRuleId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_inventoryItemProductRuleId) Is Nothing) Then
                ' set the value
                _inventoryItemProductRuleId = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("InventoryItemProductRuleId")
            End If
        End Set
    End Property
    Private _itemId As Long
    Public Overridable Property ItemId() As Long
        Get
            Return _itemId
        End Get
        Set(ByVal value As Long)
            If (CObj(_itemId) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _itemId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_itemId) Is Nothing) Then
                ' set the value
                _itemId = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("ItemId")
            End If
        End Set
    End Property
    Private _conversionRate As Double
    Public Overridable Property ConversionRate() As Double
        Get
            Return _conversionRate
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats two NaN values as equal, so assigning NaN over NaN is not a
            ' change.
            If (CObj(_conversionRate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _conversionRate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_conversionRate) Is Nothing) Then
                ' set the value
                _conversionRate = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("ConversionRate")
            End If
        End Set
    End Property
    Private _pieceCountPerCase As Integer
    Public Overridable Property PieceCountPerCase() As Integer
        Get
            Return _pieceCountPerCase
        End Get
        Set(ByVal value As Integer)
            If (CObj(_pieceCountPerCase) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pieceCountPerCase.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pieceCountPerCase) Is Nothing) Then
                ' set the value
                _pieceCountPerCase = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("PieceCountPerCase")
            End If
        End Set
    End Property
    Private _pieceCountPerCaseComments As String
    Public Overridable Property PieceCountPerCaseComments() As String
        Get
            Return _pieceCountPerCaseComments
        End Get
        Set(ByVal value As String)
            ' For strings all three branches matter: Nothing to "" is a change, "" to Nothing is a
            ' change, and two non-Nothing strings are compared ordinally and case-sensitively, so
            ' "box" to "Box" raises a notification.
            If (_pieceCountPerCaseComments Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _pieceCountPerCaseComments.Equals(value)) OrElse (value Is Nothing AndAlso Not _pieceCountPerCaseComments Is Nothing) Then
                ' set the value
                _pieceCountPerCaseComments = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("PieceCountPerCaseComments")
            End If
        End Set
    End Property
    Private _cookCylceInMinutes As Decimal
    Public Overridable Property CookCylceInMinutes() As Decimal
        Get
            Return _cookCylceInMinutes
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, so 1.0 over 1.00 is not a change even though
            ' the scale differs.
            If (CObj(_cookCylceInMinutes) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _cookCylceInMinutes.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_cookCylceInMinutes) Is Nothing) Then
                ' set the value
                _cookCylceInMinutes = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("CookCylceInMinutes")
            End If
        End Set
    End Property
    Private _alias As String
    Public Overridable Property [Alias]() As String
        Get
            Return _alias
        End Get
        Set(ByVal value As String)
            If (_alias Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _alias.Equals(value)) OrElse (value Is Nothing AndAlso Not _alias Is Nothing) Then
                ' set the value
                _alias = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("Alias")
            End If
        End Set
    End Property
    Private _panCounts As InventoryItemPanCountList = New InventoryItemPanCountList()
    Public Overridable Property PanCounts() As InventoryItemPanCountList
        Get
            Return _panCounts
        End Get
        Set(ByVal value As InventoryItemPanCountList)
            ' The lists are compared with the list type's own Equals, so assigning the same list
            ' instance back raises nothing. Adding to or removing from the list bypasses this
            ' setter, so it neither clears _items nor raises PanCounts.
            If (_panCounts Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _panCounts.Equals(value)) OrElse (value Is Nothing AndAlso Not _panCounts Is Nothing) Then
                ' set the value
                _panCounts = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("PanCounts")
            End If
        End Set
    End Property
    Private _sortOrder As Integer
    Public Overridable Property SortOrder() As Integer
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Integer)
            If (CObj(_sortOrder) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _sortOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_sortOrder) Is Nothing) Then
                ' set the value
                _sortOrder = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("SortOrder")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Starts as "#000000" before any constructor body runs, so the parameterless constructor
    ''' begins with that color. Values are stored exactly as given, with no format check.
    ''' </summary>
    Private _displayColor As String = "#000000"
    Public Overridable Property DisplayColor() As String
        Get
            Return _displayColor
        End Get
        Set(ByVal value As String)
            If (_displayColor Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _displayColor.Equals(value)) OrElse (value Is Nothing AndAlso Not _displayColor Is Nothing) Then
                ' set the value
                _displayColor = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("DisplayColor")
            End If
        End Set
    End Property
    Private _bulkPrepItem As Boolean = False
    Public Overridable Property BulkPrepItem() As Boolean
        Get
            Return _bulkPrepItem
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_bulkPrepItem) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _bulkPrepItem.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_bulkPrepItem) Is Nothing) Then
                ' set the value
                _bulkPrepItem = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("BulkPrepItem")
            End If
        End Set
    End Property

    Private _generalComments As String
    Public Overridable Property GeneralComments() As String
        Get
            Return _generalComments
        End Get
        Set(ByVal value As String)
            If (_generalComments Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _generalComments.Equals(value)) OrElse (value Is Nothing AndAlso Not _generalComments Is Nothing) Then
                ' set the value
                _generalComments = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("GeneralComments")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Builds a new collection on each call by looking up every public property by name through
    ''' reflection, in the same order Items uses. Type.GetProperty returns Nothing for a name that
    ''' no longer exists, so renaming a property without updating its string here adds a Nothing
    ''' entry instead of failing.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim _propertyInfos As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim t As Type = GetType(InventoryItemProductValuesRule)
        _propertyInfos.Add(t.GetProperty("InventoryItemProductRuleId"))
        _propertyInfos.Add(t.GetProperty("ItemId"))
        _propertyInfos.Add(t.GetProperty("ConversionRate"))
        _propertyInfos.Add(t.GetProperty("PieceCountPerCase"))
        _propertyInfos.Add(t.GetProperty("PieceCountPerCaseComments"))
        _propertyInfos.Add(t.GetProperty("CookCylceInMinutes"))
        _propertyInfos.Add(t.GetProperty("Alias"))
        _propertyInfos.Add(t.GetProperty("PanCounts"))
        _propertyInfos.Add(t.GetProperty("SortOrder"))
        _propertyInfos.Add(t.GetProperty("DisplayColor"))
        _propertyInfos.Add(t.GetProperty("BulkPrepItem"))
        _propertyInfos.Add(t.GetProperty("GeneralComments"))
        Return _propertyInfos
    End Function
    ''' <summary>
    ''' InventoryItemProductValuesRuleList.CreateReader is the caller of this method here.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' no special property information for a data reader for this object, so simply return the normal property information.
        ReaderPropertyInformation = PropertyInformation()
    End Function
End Class
End Namespace

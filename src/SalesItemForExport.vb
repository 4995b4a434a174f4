' Holds one sales item row for export as a change-tracking entity that can be filled from a data
' reader, a dictionary, explicit values or another instance. Each constructor stores the column
' values first and then calls NewExtended, which parses the Script text into per-key value lists
' that GetScriptValue and IsCombo read. Property setters compare the old and new values and act
' only on a real change. On a change they clear the cached Items dictionary and raise
' PropertyChanged, so Items is rebuilt from the fields on its next access. Shared members supply a
' lazily built Empty instance with sentinel values and a reflected list of the column properties.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Validation
Imports RENVATEC.Utilities

'''<summary>
'''Represents the entity <see cref="SalesItemForExport">SalesItemForExport</see>.
'''</summary>
<Serializable()> _
Public Class SalesItemForExport
       Inherits EntityBase

       ''' <summary>
       ''' Maps each key found in Script to all its values in order of appearance, so a repeated key
       ''' keeps every value. NewExtended fills it, and only the constructors call NewExtended.
       ''' Setting Script later therefore leaves this map as it was when the object was built.
       ''' </summary>
       Private _scriptValues As New Dictionary(Of String, List(Of String))()

       ''' <summary>
       ''' Lookup uses the dictionary's default comparer, so keys are case-sensitive. A key that was
       ''' never parsed gives String.Empty, the same result as a key whose only value is missing.
       ''' </summary>
       Public Function GetScriptValue(ByVal key As String) As String
           If _scriptValues.ContainsKey(key) = True Then
               Dim result As String = String.Empty
               For Each value In _scriptValues(key)
                   ' Every value, the last included, is followed by a comma. For example, the
                   ' values Red and Blue give "Red,Blue,", and a single empty value gives ",".
                   ' Callers that split the result must expect the trailing empty entry.
                   result = result + value + ","
               Next
               Return result
           Else
               Return String.Empty
           End If
       End Function

       ''' <summary>
       ''' True whenever the script had a line whose key is exactly COMBO, whatever value it
       ''' carried, including a line with no "=" at all.
       ''' </summary>
       Public ReadOnly Property IsCombo As Boolean
           Get
               Return _scriptValues.ContainsKey("COMBO")
           End Get
       End Property

       ''' <summary>
       ''' When the item is a style, its own ProductKey is returned. Otherwise Style is preferred if
       ''' it has a value. For example, with IsStyle False, Style 42 and ProductKey 7 the result is
       ''' 42, and with Style Nothing it is 7.
       ''' </summary>
       Public ReadOnly Property BaseProductKey As Integer
           Get
               If (Me.IsStyle) Then
                   Return ProductKey
               Else
                   ' If on a nullable works as null-coalescing here: Style.Value when HasValue is
                   ' set, otherwise ProductKey.
                   Return If(Style, ProductKey)
               End If
           End Get
       End Property

       ''' <summary>
       ''' A new list is created for each instance and is exposed only by reference through
       ''' AttributeValues, so callers change its contents rather than replace it.
       ''' </summary>
       Private _attributeValues As New Brinofen.BusinessObjects.BaseSystem.Characteristics.CharacteristicValueDetailList()

       Public ReadOnly Property AttributeValues() As Brinofen.BusinessObjects.BaseSystem.Characteristics.CharacteristicValueDetailList
           Get
               Return _attributeValues
           End Get
       End Property
#Region "Constructors"
       ''' <summary>
       ''' Script is still Nothing here, so NewExtended parses nothing and the script map stays
       ''' empty until a constructor that sets Script is used.
       ''' </summary>
       Public Sub New()
           NewExtended()
       End Sub

       ''' <summary>
       ''' Fields are written directly, so no PropertyChanged is raised. Script is parsed, as the
       ''' reader constructor does.
       ''' </summary>
       Public Sub New(ByVal salesItemID As Long, ByVal itemCode As String, ByVal onlineDescription As String, ByVal onlineName As String, ByVal onlineSummary As String, ByVal validForSaleFrom As Nullable(Of DateTime), ByVal validForSaleTo As Nullable(Of DateTime), ByVal productKey As Integer, ByVal productName As String, ByVal productCode As String, ByVal target As String, ByVal script As String, ByVal style As Nullable(Of Integer), ByVal size As String, ByVal base As Nullable(Of Integer), ByVal category As Nullable(Of Integer), ByVal isStyle As Boolean, ByVal isProduct As Boolean, ByVal taxRate As Decimal)
           ' Fields are assigned before NewExtended runs, because NewExtended reads Script to
           ' build the script map.
           Me._salesItemID = salesItemID
           Me._itemCode = itemCode
           Me._onlineDescription = onlineDescription
           Me._onlineName = onlineName
           Me._onlineSummary = onlineSummary
           Me._validForSaleFrom = validForSaleFrom
           Me._validForSaleTo = validForSaleTo
           Me._productKey = productKey
           Me._productName = productName
           Me._productCode = productCode
           Me._target = target
           Me._script = script
           Me._style = style
           Me._size = size
           Me._base = base
           Me._category = category
           Me._isStyle = isStyle
           Me._isProduct = isProduct
           Me._taxRate = taxRate
           ' Must stay last, since parsing depends on _script having already been set above.
           NewExtended()
       End Sub

       Public Sub New(ByVal reader As IDataReader)
           ' This overload always closes the reader after reading one row, so it cannot be used to
           ' build several items from the same reader.
           Me.New(reader, True)
       End Sub

       ''' <summary>
       ''' Values are taken by column name through DataHelper, with the last argument as the
       ''' fallback. Numeric columns fall back to their type's MinValue, text and nullable columns
       ''' to Nothing, and flags to False.
       ''' </summary>
       Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
           ' Long.MinValue is the same sentinel that Empty uses for SalesItemID, so an unread ID
           ' can be recognised by comparing against it.
           Me._salesItemID = DataHelper.TryGetValueFromReader(reader, "SalesItemID", Long.MinValue)
           Me._itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", DirectCast(Nothing, String))
           Me._onlineDescription = DataHelper.TryGetValueFromReader(reader, "OnlineDescription", DirectCast(Nothing, String))
           Me._onlineName = DataHelper.TryGetValueFromReader(reader, "OnlineName", DirectCast(Nothing, String))
           Me._onlineSummary = DataHelper.TryGetValueFromReader(reader, "OnlineSummary", DirectCast(Nothing, String))
           Me._validForSaleFrom = DataHelper.TryGetValueFromReader(reader, "ValidForSaleFrom", DirectCast(Nothing, Nullable(Of DateTime)))
           Me._validForSaleTo = DataHelper.TryGetValueFromReader(reader, "ValidForSaleTo", DirectCast(Nothing, Nullable(Of DateTime)))
           Me._productKey = DataHelper.TryGetValueFromReader(reader, "ProductKey", Integer.MinValue)
           Me._productName = DataHelper.TryGetValueFromReader(reader, "ProductName", DirectCast(Nothing, String))
           Me._productCode = DataHelper.TryGetValueFromReader(reader, "ProductCode", DirectCast(Nothing, String))
           Me._target = DataHelper.TryGetValueFromReader(reader, "Target", DirectCast(Nothing, String))
           Me._script = DataHelper.TryGetValueFromReader(reader, "Script", DirectCast(Nothing, String))
           Me._style = DataHelper.TryGetValueFromReader(reader, "Style", DirectCast(Nothing, Nullable(Of Integer)))
           Me._size = DataHelper.TryGetValueFromReader(reader, "Size", DirectCast(Nothing, String))
           Me._base = DataHelper.TryGetValueFromReader(reader, "Base", DirectCast(Nothing, Nullable(Of Integer)))
           Me._category = DataHelper.TryGetValueFromReader(reader, "Category", DirectCast(Nothing, Nullable(Of Integer)))
           Me._isStyle = DataHelper.TryGetValueFromReader(reader, "IsStyle", False)
           Me._isProduct = DataHelper.TryGetValueFromReader(reader, "IsProduct", False)
           ' A missing rate becomes Decimal.MinValue rather than zero. Any calculation with
           ' TaxRate has to check for this sentinel first, or it produces a huge negative amount.
           Me._taxRate = DataHelper.TryGetValueFromReader(reader, "TaxRate", Decimal.MinValue)
           ' Parsing runs while the reader is still open, before any Close below.
           NewExtended(reader)
           ' When closeAfterRead is False the caller keeps the reader open and stays responsible
           ' for closing it, for example to go on to the next row.
           If Not closeAfterRead Then Return
           ' Closing happens only after every field has been read and the script has been parsed.
           reader.Close()
       End Sub

       ''' <summary>
       ''' Missing text entries default to String.Empty here, while the reader constructor gives
       ''' Nothing, so the same absent field differs by source. Script is parsed, as the reader
       ''' constructor does.
       ''' </summary>
       Public Sub New(ByVal dictionary As IDictionary)
           Me._salesItemID = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemID", Long.MinValue)
           Me._itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
           Me._onlineDescription = DataHelper.TryGetValueFromDictionary(dictionary, "OnlineDescription", String.Empty)
           Me._onlineName = DataHelper.TryGetValueFromDictionary(dictionary, "OnlineName", String.Empty)
           Me._onlineSummary = DataHelper.TryGetValueFromDictionary(dictionary, "OnlineSummary", String.Empty)
           Me._validForSaleFrom = DataHelper.TryGetValueFromDictionary(dictionary, "ValidForSaleFrom", DirectCast(Nothing, Nullable(Of DateTime)))
           Me._validForSaleTo = DataHelper.TryGetValueFromDictionary(dictionary, "ValidForSaleTo", DirectCast(Nothing, Nullable(Of DateTime)))
           Me._productKey = DataHelper.TryGetValueFromDictionary(dictionary, "ProductKey", Integer.MinValue)
           Me._productName = DataHelper.TryGetValueFromDictionary(dictionary, "ProductName", String.Empty)
           Me._productCode = DataHelper.TryGetValueFromDictionary(dictionary, "ProductCode", String.Empty)
           Me._target = DataHelper.TryGetValueFromDictionary(dictionary, "Target", String.Empty)
           ' An absent Script becomes String.Empty, which NewExtended treats the same as Nothing,
           ' so no script values are parsed.
           Me._script = DataHelper.TryGetValueFromDictionary(dictionary, "Script", String.Empty)
           Me._style = DataHelper.TryGetValueFromDictionary(dictionary, "Style", DirectCast(Nothing, Nullable(Of Integer)))
           Me._size = DataHelper.TryGetValueFromDictionary(dictionary, "Size", String.Empty)
           Me._base = DataHelper.TryGetValueFromDictionary(dictionary, "Base", DirectCast(Nothing, Nullable(Of Integer)))
           Me._category = DataHelper.TryGetValueFromDictionary(dictionary, "Category", DirectCast(Nothing, Nullable(Of Integer)))
           Me._isStyle = DataHelper.TryGetValueFromDictionary(dictionary, "IsStyle", False)
           Me._isProduct = DataHelper.TryGetValueFromDictionary(dictionary, "IsProduct", False)
           Me._taxRate = DataHelper.TryGetValueFromDictionary(dictionary, "TaxRate", Decimal.MinValue)
           ' Called after all fields are set, so the Script value taken from the dictionary is the
           ' one that gets parsed.
           NewExtended()
       End Sub

       'copy constructor
       Public Sub New(ByVal source As SalesItemForExport)
           ' Copies through the property setters, so every value that differs from the default
           ' raises PropertyChanged and clears the Items cache. AttributeValues
           ' are not copied; the copied Script is parsed again.
           With Me
               ' A source of Nothing fails on this first read, before any field is copied.
               .SalesItemID = source.SalesItemID
               .ItemCode = source.ItemCode
               .OnlineDescription = source.OnlineDescription
               .OnlineName = source.OnlineName
               .OnlineSummary = source.OnlineSummary
               .ValidForSaleFrom = source.ValidForSaleFrom
               .ValidForSaleTo = source.ValidForSaleTo
               .ProductKey = source.ProductKey
               .ProductName = source.ProductName
               .ProductCode = source.ProductCode
               .Target = source.Target
               ' The setter stores the text only; the parsing happens in the NewExtended call at
               ' the end of this constructor.
               .Script = source.Script
               .Style = source.Style
               .Size = source.Size
               .Base = source.Base
               .Category = source.Category
               .IsStyle = source.IsStyle
               .IsProduct = source.IsProduct
               .TaxRate = source.TaxRate
           End With
           ' Parses the Script copied from source into this instance's own map, so the two objects
           ' do not share script value lists.
           NewExtended()
       End Sub
#End Region 'Constructors

#Region "Public Properties"

#Region "SalesItemID"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _salesItemID As Long
       '''<summary>
       '''Represents property SalesItemID<br></br>
       '''Corresponds to column 'SalesItemID'.
       '''</summary>
       Public Overridable Property SalesItemID() As Long
           Get
               Return _salesItemID

           End Get
           Set(ByVal value As Long)
               ' Long.Equals compares by value, so assigning the current ID again neither clears
               ' Items nor raises PropertyChanged.
               If Not _salesItemID.Equals(value) Then
                   _salesItemID = value
                   _items = Nothing
                   OnPropertyChanged("SalesItemID")
               End If
           End Set
       End Property
#End Region

#Region "ItemCode"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _itemCode As String
       '''<summary>
       '''Represents property ItemCode<br></br>
       '''Corresponds to column 'ItemCode'.
       '''</summary>
       Public Overridable Property ItemCode() As String
           Get
               Return _itemCode

           End Get
           Set(ByVal value As String)
               ' The three checks cover each Nothing case without calling Equals on Nothing.
               ' Nothing to "" counts as a change, "A" to Nothing counts, and "A" to "A" does not.
               ' Equals is ordinal and case-sensitive, so "abc" to "ABC" is a change.
               If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                   _itemCode = value
                   ' The cache is cleared before the event is raised, so a handler that reads
                   ' Items rebuilds it with the new value.
                   _items = Nothing
                   OnPropertyChanged("ItemCode")
               End If
           End Set
       End Property
#End Region

#Region "OnlineDescription"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _onlineDescription As String
       '''<summary>
       '''Represents property OnlineDescription<br></br>
       '''Corresponds to column 'OnlineDescription'.
       '''</summary>
       Public Overridable Property OnlineDescription() As String
           Get
               Return _onlineDescription

           End Get
           Set(ByVal value As String)
               If (_onlineDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _onlineDescription.Equals(value)) OrElse (value Is Nothing AndAlso _onlineDescription IsNot Nothing) Then
                   _onlineDescription = value
                   _items = Nothing
                   OnPropertyChanged("OnlineDescription")
               End If
           End Set
       End Property
#End Region

#Region "OnlineName"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _onlineName As String
       '''<summary>
       '''Represents property OnlineName<br></br>
       '''Corresponds to column 'OnlineName'.
       '''</summary>
       Public Overridable Property OnlineName() As String
           Get
               Return _onlineName

           End Get
           Set(ByVal value As String)
               If (_onlineName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _onlineName.Equals(value)) OrElse (value Is Nothing AndAlso _onlineName IsNot Nothing) Then
                   _onlineName = value
                   _items = Nothing
                   OnPropertyChanged("OnlineName")
               End If
           End Set
       End Property
#End Region

#Region "OnlineSummary"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _onlineSummary As String
       '''<summary>
       '''Represents property OnlineSummary<br></br>
       '''Corresponds to column 'OnlineSummary'.
       '''</summary>
       Public Overridable Property OnlineSummary() As String
           Get
               Return _onlineSummary

           End Get
           Set(ByVal value As String)
               If (_onlineSummary Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _onlineSummary.Equals(value)) OrElse (value Is Nothing AndAlso _onlineSummary IsNot Nothing) Then
                   _onlineSummary = value
                   _items = Nothing
                   OnPropertyChanged("OnlineSummary")
               End If
           End Set
       End Property
#End Region

#Region "ValidForSaleFrom"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _validForSaleFrom As Nullable(Of DateTime)
       '''<summary>
       '''Represents property ValidForSaleFrom<br></br>
       '''Corresponds to column 'ValidForSaleFrom'.
       '''</summary>
       Public Overridable Property ValidForSaleFrom() As Nullable(Of DateTime)
           Get
               Return _validForSaleFrom

           End Get
           Set(ByVal value As Nullable(Of DateTime))
               ' HasValue is compared first, so Nothing to Nothing is no change, while a date to
               ' Nothing or Nothing to a date is. Only when both have values are the dates
               ' compared, down to their ticks.
               If (_validForSaleFrom.HasValue = False AndAlso value.HasValue) OrElse (_validForSaleFrom.HasValue AndAlso value.HasValue = False) OrElse (_validForSaleFrom.HasValue AndAlso _validForSaleFrom.Value <> value.GetValueOrDefault) Then
                   _validForSaleFrom = value
                   _items = Nothing
                   OnPropertyChanged("ValidForSaleFrom")
               End If
           End Set
       End Property
#End Region

#Region "ValidForSaleTo"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _validForSaleTo As Nullable(Of DateTime)
       '''<summary>
       '''Represents property ValidForSaleTo<br></br>
       '''Corresponds to column 'ValidForSaleTo'.
       '''</summary>
       Public Overridable Property ValidForSaleTo() As Nullable(Of DateTime)
           Get
               Return _validForSaleTo

           End Get
           Set(ByVal value As Nullable(Of DateTime))
               If (_validForSaleTo.HasValue = False AndAlso value.HasValue) OrElse (_validForSaleTo.HasValue AndAlso value.HasValue = False) OrElse (_validForSaleTo.HasValue AndAlso _validForSaleTo.Value <> value.GetValueOrDefault) Then
                   _validForSaleTo = value
                   _items = Nothing
                   OnPropertyChanged("ValidForSaleTo")
               End If
           End Set
       End Property
#End Region

#Region "ProductKey"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _productKey As Integer
       '''<summary>
       '''Represents property ProductKey<br></br>
       '''Corresponds to column 'ProductKey'.
       '''</summary>
       Public Overridable Property ProductKey() As Integer
           Get
               Return _productKey

           End Get
           Set(ByVal value As Integer)
               ' The cached Items snapshot holds the old key until it is cleared here, which is
               ' why every setter resets _items on a change.
               If Not _productKey.Equals(value) Then
                   _productKey = value
                   _items = Nothing
                   OnPropertyChanged("ProductKey")
               End If
           End Set
       End Property
#End Region

#Region "ProductName"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _productName As String
       '''<summary>
       '''Represents property ProductName<br></br>
       '''Corresponds to column 'ProductName'.
       '''</summary>
       Public Overridable Property ProductName() As String
           Get
               Return _productName

           End Get
           Set(ByVal value As String)
               If (_productName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _productName.Equals(value)) OrElse (value Is Nothing AndAlso _productName IsNot Nothing) Then
                   _productName = value
                   _items = Nothing
                   OnPropertyChanged("ProductName")
               End If
           End Set
       End Property
#End Region

#Region "ProductCode"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _productCode As String
       '''<summary>
       '''Represents property ProductCode<br></br>
       '''Corresponds to column 'ProductCode'.
       '''</summary>
       Public Overridable Property ProductCode() As String
           Get
               Return _productCode

           End Get
           Set(ByVal value As String)
               If (_productCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _productCode.Equals(value)) OrElse (value Is Nothing AndAlso _productCode IsNot Nothing) Then
                   _productCode = value
                   _items = Nothing
                   OnPropertyChanged("ProductCode")
               End If
           End Set
       End Property
#End Region

#Region "Target"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _target As String
       '''<summary>
       '''Represents property Target<br></br>
       '''Corresponds to column 'Target'.
       '''</summary>
       Public Overridable Property Target() As String
           Get
               Return _target

           End Get
           Set(ByVal value As String)
               If (_target Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _target.Equals(value)) OrElse (value Is Nothing AndAlso _target IsNot Nothing) Then
                   _target = value
                   _items = Nothing
                   OnPropertyChanged("Target")
               End If
           End Set
       End Property
#End Region

#Region "Script"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _script As String
       '''<summary>
       '''Represents property Script<br></br>
       '''Corresponds to column 'Script'.
       '''</summary>
       Public Overridable Property Script() As String
           Get
               Return _script

           End Get
           Set(ByVal value As String)
               ' Only the text is stored here, and the parsed script map is not rebuilt.
               ' GetScriptValue and IsCombo keep answering from the script as it was at
               ' construction.
               If (_script Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _script.Equals(value)) OrElse (value Is Nothing AndAlso _script IsNot Nothing) Then
                   _script = value
                   _items = Nothing
                   OnPropertyChanged("Script")
               End If
           End Set
       End Property
#End Region

#Region "Style"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _style As Nullable(Of Integer)
       '''<summary>
       '''Represents property Style<br></br>
       '''Corresponds to column 'Style'.
       '''</summary>
       Public Overridable Property Style() As Nullable(Of Integer)
           Get
               Return _style

           End Get
           Set(ByVal value As Nullable(Of Integer))
               ' Same nullable rule as the date setters. For example, 5 to Nothing matches the
               ' second clause, 5 to 6 matches the third, and Nothing to Nothing matches none.
               If (_style.HasValue = False AndAlso value.HasValue) OrElse (_style.HasValue AndAlso value.HasValue = False) OrElse (_style.HasValue AndAlso _style.Value <> value.GetValueOrDefault) Then
                   _style = value
                   _items = Nothing
                   OnPropertyChanged("Style")
               End If
           End Set
       End Property
#End Region

#Region "Size"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _size As String
       '''<summary>
       '''Represents property Size<br></br>
       '''Corresponds to column 'Size'.
       '''</summary>
       Public Overridable Property Size() As String
           Get
               Return _size

           End Get
           Set(ByVal value As String)
               If (_size Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _size.Equals(value)) OrElse (value Is Nothing AndAlso _size IsNot Nothing) Then
                   _size = value
                   _items = Nothing
                   OnPropertyChanged("Size")
               End If
           End Set
       End Property
#End Region

#Region "Base"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _base As Nullable(Of Integer)
       '''<summary>
       '''Represents property Base<br></br>
       '''Corresponds to column 'Base'.
       '''</summary>
       Public Overridable Property Base() As Nullable(Of Integer)
           Get
               Return _base

           End Get
           Set(ByVal value As Nullable(Of Integer))
               If (_base.HasValue = False AndAlso value.HasValue) OrElse (_base.HasValue AndAlso value.HasValue = False) OrElse (_base.HasValue AndAlso _base.Value <> value.GetValueOrDefault) Then
                   _base = value
                   _items = Nothing
                   OnPropertyChanged("Base")
               End If
           End Set
       End Property
#End Region

#Region "Category"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _category As Nullable(Of Integer)
       '''<summary>
       '''Represents property Category<br></br>
       '''Corresponds to column 'Category'.
       '''</summary>
       Public Overridable Property Category() As Nullable(Of Integer)
           Get
               Return _category

           End Get
           Set(ByVal value As Nullable(Of Integer))
               If (_category.HasValue = False AndAlso value.HasValue) OrElse (_category.HasValue AndAlso value.HasValue = False) OrElse (_category.HasValue AndAlso _category.Value <> value.GetValueOrDefault) Then
                   _category = value
                   _items = Nothing
                   OnPropertyChanged("Category")
               End If
           End Set
       End Property
#End Region

#Region "IsStyle"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _isStyle As Boolean
       '''<summary>
       '''Represents property IsStyle<br></br>
       '''Corresponds to column 'IsStyle'.
       '''</summary>
       Public Overridable Property IsStyle() As Boolean
           Get
               Return _isStyle

           End Get
           Set(ByVal value As Boolean)
               If Not _isStyle.Equals(value) Then
                   _isStyle = value
                   _items = Nothing
                   OnPropertyChanged("IsStyle")
               End If
           End Set
       End Property
#End Region

#Region "IsProduct"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _isProduct As Boolean
       '''<summary>
       '''Represents property IsProduct<br></br>
       '''Corresponds to column 'IsProduct'.
       '''</summary>
       Public Overridable Property IsProduct() As Boolean
           Get
               Return _isProduct

           End Get
           Set(ByVal value As Boolean)
               If Not _isProduct.Equals(value) Then
                   _isProduct = value
                   _items = Nothing
                   OnPropertyChanged("IsProduct")
               End If
           End Set
       End Property
#End Region

#Region "TaxRate"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _taxRate As Decimal
       '''<summary>
       '''Represents property TaxRate<br></br>
       '''Corresponds to column 'TaxRate'.
       '''</summary>
       Public Overridable Property TaxRate() As Decimal
           Get
               Return _taxRate

           End Get
           Set(ByVal value As Decimal)
               ' Decimal.Equals compares numeric value and ignores scale, so changing 1.0 to 1.00
               ' raises no event and keeps the cache.
               If Not _taxRate.Equals(value) Then
                   _taxRate = value
                   _items = Nothing
                   OnPropertyChanged("TaxRate")
               End If
           End Set
       End Property
#End Region

#End Region

#Region "Buddy Classes"
       ''' <summary>
       ''' Builds the script map from Script text made of lines in the form key=value. It adds to
       ''' the map without clearing it, so each instance relies on it being called once, from its
       ''' constructor.
       ''' </summary>
       Private Sub NewExtended()
           ' Initializes its script values
           If (Not String.IsNullOrEmpty(Script)) Then
               ' Lines are split on carriage return only. For "COMBO=1" + vbCrLf + "SIZE=M" the
               ' second piece is vbLf + "SIZE=M", and the Trim calls below remove that leading
               ' line feed. RemoveEmptyEntries drops empty pieces, but a piece made only of
               ' whitespace is kept and yields the key "".
               Dim values() As String = Script.Trim().Split(New String() {vbCr}, StringSplitOptions.RemoveEmptyEntries)
               For Each value As String In values
                   ' A line with no "=" gives one element, so the whole line becomes the key with
                   ' an empty value. A line with two or more "=" gives three or more elements and
                   ' also keeps an empty value. For example, "A=B=C" stores key A with value "".
                   Dim pair() As String = value.Split(New Char() {"="c})
                   Dim scriptKey As String = pair(0).Trim()
                   Dim val As String = String.Empty
                   If pair.Length = 2 Then
                       val = pair(1).Trim()
                   End If
                   ' A repeated key appends rather than replaces. For example, COLOR=Red then
                   ' COLOR=Blue leaves COLOR holding Red and Blue in that order.
                   If _scriptValues.ContainsKey(scriptKey) Then
                       _scriptValues(scriptKey).Add(val)
                   Else
                       _scriptValues.Add(scriptKey, New List(Of String)(New String() {val}))
                   End If

               Next
           End If
       End Sub

       ''' <summary>
       ''' The reader is not used here, and the call simply delegates to the parameterless parse, so
       ''' reader-built items parse their script the same way as the others.
       ''' </summary>
       Private Sub NewExtended(ByVal reader As IDataReader)
           Me.NewExtended()
       End Sub

#End Region

       ''' <summary>
       ''' Cached name/value snapshot of all columns. Nothing means it must be rebuilt, and every
       ''' setter sets it back to Nothing on a change.
       ''' </summary>
       Private _items As Dictionary(Of String, Object)

       ''' <summary>
       ''' Excluded from XML serialization, since it only repeats the values of the column
       ''' properties.
       ''' </summary>
       <XmlIgnore()> _
       Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
           Get

               ' Built on first access after construction or after any change. Constructors write
               ' the fields directly, but _items starts as Nothing, so the first read still sees
               ' the constructed values.
               If _items Is Nothing Then

                   _items = New Dictionary(Of String, Object)

                   ' Keys are the property names, added in the same order as PropertyInformation
                   ' lists them. Value-type fields are boxed, and a nullable without a value is
                   ' stored as Nothing.
                   _items.Add("SalesItemID", _salesItemID)

                   _items.Add("ItemCode", _itemCode)

                   _items.Add("OnlineDescription", _onlineDescription)

                   _items.Add("OnlineName", _onlineName)

                   _items.Add("OnlineSummary", _onlineSummary)

                   _items.Add("ValidForSaleFrom", _validForSaleFrom)

                   _items.Add("ValidForSaleTo", _validForSaleTo)

                   _items.Add("ProductKey", _productKey)

                   _items.Add("ProductName", _productName)

                   _items.Add("ProductCode", _productCode)

                   _items.Add("Target", _target)

                   _items.Add("Script", _script)

                   _items.Add("Style", _style)

                   _items.Add("Size", _size)

                   _items.Add("Base", _base)

                   _items.Add("Category", _category)

                   _items.Add("IsStyle", _isStyle)

                   _items.Add("IsProduct", _isProduct)

                   _items.Add("TaxRate", _taxRate)

               End If
               ' The same dictionary instance is returned until a setter clears it, so edits a
               ' caller makes to it are seen by later readers and are never written back to the
               ' fields.
               Return _items
           End Get
       End Property


#Region "Shared Methods"
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private Shared _empty As SalesItemForExport
       ''' <summary>
       ''' Created on first access and then kept for the life of the process. Every call returns the
       ''' same instance, so a change made through it is seen by every later caller of Empty.
       ''' </summary>
       Public Shared ReadOnly Property Empty() As SalesItemForExport
           Get

               ' The instance is created with the parameterless constructor and then filled
               ' through the setters, which raise PropertyChanged for every value that differs
               ' from its default.
               If _empty Is Nothing Then
                   _empty = New SalesItemForExport()
                   With _empty
                       ' Uses the same MinValue sentinels as the reader constructor and the same
                       ' String.Empty text as the dictionary constructor, so an empty item and a
                       ' defaulted one compare equal field by field.
                       .SalesItemID = Long.MinValue
                       .ItemCode = String.Empty
                       .OnlineDescription = String.Empty
                       .OnlineName = String.Empty
                       .OnlineSummary = String.Empty
                       .ValidForSaleFrom = Nothing
                       .ValidForSaleTo = Nothing
                       .ProductKey = Integer.MinValue
                       .ProductName = String.Empty
                       .ProductCode = String.Empty
                       .Target = String.Empty
                       ' Script is set after the constructor has already run NewExtended, so Empty
                       ' always has an empty script map and IsCombo returns False.
                       .Script = String.Empty
                       .Style = Nothing
                       .Size = String.Empty
                       .Base = Nothing
                       .Category = Nothing
                       .IsStyle = False
                       .IsProduct = False
                       .TaxRate = Decimal.MinValue
                   End With
               End If
               ' Returns the cached instance itself, not a copy.
               Return _empty


           End Get
       End Property

       ''' <summary>
       ''' Uses reflection to look up each public column property by name, in the same order as the
       ''' keys of Items. A new collection is built on every call.
       ''' </summary>
       Public Shared Function PropertyInformation() As PropertyInfoCollection
           Dim properties As New PropertyInfoCollection()
           Dim entityType As Type = GetType(SalesItemForExport)

           ' Type.GetProperty returns Nothing for a name it cannot find, so renaming a property
           ' without updating this string adds a Nothing entry instead of failing here.
           properties.Add(entityType.GetProperty("SalesItemID"))

           properties.Add(entityType.GetProperty("ItemCode"))

           properties.Add(entityType.GetProperty("OnlineDescription"))

           properties.Add(entityType.GetProperty("OnlineName"))

           properties.Add(entityType.GetProperty("OnlineSummary"))

           properties.Add(entityType.GetProperty("ValidForSaleFrom"))

           properties.Add(entityType.GetProperty("ValidForSaleTo"))

           properties.Add(entityType.GetProperty("ProductKey"))

           properties.Add(entityType.GetProperty("ProductName"))

           properties.Add(entityType.GetProperty("ProductCode"))

           properties.Add(entityType.GetProperty("Target"))

           properties.Add(entityType.GetProperty("Script"))

           properties.Add(entityType.GetProperty("Style"))

           properties.Add(entityType.GetProperty("Size"))

           properties.Add(entityType.GetProperty("Base"))

           properties.Add(entityType.GetProperty("Category"))

           properties.Add(entityType.GetProperty("IsStyle"))

           properties.Add(entityType.GetProperty("IsProduct"))

           properties.Add(entityType.GetProperty("TaxRate"))

           ' The collection holds exactly the nineteen column properties. The derived members such
           ' as Key, IsCombo, BaseProductKey, AttributeValues and Items are not included.
           Return properties
       End Function

       ''' <summary>
       ''' Gives the same column list as PropertyInformation, so reader mapping and general mapping
       ''' use identical properties.
       ''' </summary>
       Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
           Return SalesItemForExport.PropertyInformation()
       End Function

#End Region

#Region "Primary Key"
       ''' <summary>
       ''' The identity is SalesItemID alone. For example, an item read with SalesItemID 1001 has
       ''' Key 1001, and an unread one has Long.MinValue, like Empty.
       ''' </summary>
       Public ReadOnly Property Key() As Long
           Get
               Return SalesItemID
           End Get
       End Property
#End Region

   End Class

' Represents one waste record as an EntityBase with twenty-five data fields. It can be built from
' the current row of a data reader, from a dictionary keyed by column name, from explicit
' arguments, or left at language defaults. Constructors write the fields directly. Each property
' setter stores a value, clears the cached Items dictionary and raises OnPropertyChanged only when
' the new value differs from the stored one. Items is rebuilt lazily from the fields, so it shows
' the values as of the last real change. Empty is one shared instance holding minimum-value
' sentinels, and PropertyInformation lists the properties by reflection in the same order as Items
' and the constructor arguments.
Option Strict Off
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Utilities
Imports RENVATEC.Utilities
Imports System.Reflection
Imports System.Xml.Serialization

<Serializable()> _
Public Class TransactionWaste : Inherits EntityBase

#Region "Constructors"

    ''' <summary>
    ''' Leaves every field at its language default: 0 for numbers, Nothing for strings, the default
    ''' Date, and no value for BusinessDay. These differ from the MinValue sentinels that the reader
    ''' constructor falls back to and that Empty holds, so a fresh instance is not field-for-field
    ''' the same as Empty.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copies each argument straight into its field without going through the setters, so no
    ''' PropertyChanged event is raised. _items is still Nothing here, so the first read of Items
    ''' builds from these values.
    ''' </summary>
    Public Sub New(ByVal transactionWasteID As Long, _
                    ByVal tradingDate As Date, _
                    ByVal entityID As Long, _
                    ByVal salesItemGroup As String, _
                    ByVal itemSalesCategory As String, _
                    ByVal type As String, _
                    ByVal typeID As Long, _
                    ByVal itemCode As String, _
                    ByVal description As String, _
                    ByVal unit As String, _
                    ByVal unitCost As Double, _
                    ByVal wasteQty As Double, _
                    ByVal wasteValue As Double, _
                    ByVal comments As String, _
                    ByVal wasteDate As Date, _
                    ByVal wasteQty1 As Double, _
                    ByVal wasteQty2 As Double, _
                    ByVal wasteQty3 As Double, _
                    ByVal wasteUnit1 As String, _
                    ByVal wasteUnit2 As String, _
                    ByVal wasteUnit1ReadOnly As Integer, _
                    ByVal wasteUnit2ReadOnly As Integer, _
                    ByVal transactionSummaryID As Long, _
                    ByVal source As String, _
                    ByVal businessDay As Nullable(Of Date))
        Me._transactionWasteID = transactionWasteID
        Me._tradingDate = tradingDate
        Me._entityID = entityID
        Me._salesItemGroup = salesItemGroup
        Me._itemSalesCategory = itemSalesCategory
        Me._type = type
        Me._typeID = typeID
        Me._itemCode = itemCode
        Me._description = description
        Me._unit = unit
        Me._unitCost = unitCost
        Me._wasteQty = wasteQty
        Me._wasteValue = wasteValue
        Me._comments = comments
        Me._wasteDate = wasteDate
        Me._wasteQty1 = wasteQty1
        Me._wasteQty2 = wasteQty2
        Me._wasteQty3 = wasteQty3
        Me._wasteUnit1 = wasteUnit1
        Me._wasteUnit2 = wasteUnit2
        Me._wasteUnit1ReadOnly = wasteUnit1ReadOnly
        Me._wasteUnit2ReadOnly = wasteUnit2ReadOnly
        Me._transactionSummaryID = transactionSummaryID
        Me._source = source
        Me._businessDay = businessDay
    End Sub

    ''' <summary>
    ''' Reads the current row and then closes the reader. Use the two-argument form with False when
    ''' more rows must follow, as TransactionStockAdjustList does for its own items.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Does not call Read, so the reader must already be positioned on a row. Each column is
    ''' fetched by name through DataHelper with a fallback: Long, Double or Integer MinValue for
    ''' numbers, MxConstants.DATETIME_NULL for dates and Nothing for strings. Fields are set
    ''' directly, so no change events fire.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me._transactionWasteID = DataHelper.TryGetValueFromReader(reader, "TransactionWasteID", Long.MinValue)
        Me._tradingDate = DataHelper.TryGetValueFromReader(reader, "TradingDate", MxConstants.DATETIME_NULL)
        Me._entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        ' The string fallback is Nothing here but String.Empty in the dictionary constructor, so
        ' code that tests these strings must allow for both.
        Me._salesItemGroup = DataHelper.TryGetValueFromReader(reader, "SalesItemGroup", CType(Nothing, String))
        Me._itemSalesCategory = DataHelper.TryGetValueFromReader(reader, "ItemSalesCategory", CType(Nothing, String))
        Me._type = DataHelper.TryGetValueFromReader(reader, "Type", CType(Nothing, String))
        Me._typeID = DataHelper.TryGetValueFromReader(reader, "TypeID", Long.MinValue)
        Me._itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        Me._description = DataHelper.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        Me._unit = DataHelper.TryGetValueFromReader(reader, "Unit", CType(Nothing, String))
        Me._unitCost = DataHelper.TryGetValueFromReader(reader, "UnitCost", Double.MinValue)
        Me._wasteQty = DataHelper.TryGetValueFromReader(reader, "WasteQty", Double.MinValue)
        Me._wasteValue = DataHelper.TryGetValueFromReader(reader, "WasteValue", Double.MinValue)
        Me._comments = DataHelper.TryGetValueFromReader(reader, "Comments", CType(Nothing, String))
        Me._wasteDate = DataHelper.TryGetValueFromReader(reader, "WasteDate", MxConstants.DATETIME_NULL)
        Me._wasteQty1 = DataHelper.TryGetValueFromReader(reader, "WasteQty1", Double.MinValue)
        Me._wasteQty2 = DataHelper.TryGetValueFromReader(reader, "WasteQty2", Double.MinValue)
        Me._wasteQty3 = DataHelper.TryGetValueFromReader(reader, "WasteQty3", Double.MinValue)
        Me._wasteUnit1 = DataHelper.TryGetValueFromReader(reader, "WasteUnit1", CType(Nothing, String))
        Me._wasteUnit2 = DataHelper.TryGetValueFromReader(reader, "WasteUnit2", CType(Nothing, String))
        Me._wasteUnit1ReadOnly = DataHelper.TryGetValueFromReader(reader, "WasteUnit1ReadOnly", Integer.MinValue)
        Me._wasteUnit2ReadOnly = DataHelper.TryGetValueFromReader(reader, "WasteUnit2ReadOnly", Integer.MinValue)
        Me._transactionSummaryID = DataHelper.TryGetValueFromReader(reader, "TransactionSummaryID", Long.MinValue)
        Me._source = DataHelper.TryGetValueFromReader(reader, "Source", CType(Nothing, String))
        ' BusinessDay is Nullable, so its fallback is an empty Nullable rather than a sentinel
        ' date.
        Me._businessDay = DataHelper.TryGetValueFromReader(reader, "BusinessDay", CType(Nothing, Nullable(Of Date)))

        ' Closing here ends the reader after a single row. With closeAfterRead False the caller
        ' keeps ownership and can call Read again.
        If closeAfterRead = True Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same key names that Items produces, so the Items dictionary of another instance has
    ''' the right shape to pass in. No reader is involved and nothing is closed.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._transactionWasteID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionWasteID", Long.MinValue)
        Me._tradingDate = DataHelper.TryGetValueFromDictionary(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
        Me._entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        ' Unlike the reader constructor, strings fall back to String.Empty here. Numbers, dates
        ' and BusinessDay use the same fallbacks as there.
        Me._salesItemGroup = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemGroup", String.Empty)
        Me._itemSalesCategory = DataHelper.TryGetValueFromDictionary(dictionary, "ItemSalesCategory", String.Empty)
        Me._type = DataHelper.TryGetValueFromDictionary(dictionary, "Type", String.Empty)
        Me._typeID = DataHelper.TryGetValueFromDictionary(dictionary, "TypeID", Long.MinValue)
        Me._itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        Me._description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        Me._unit = DataHelper.TryGetValueFromDictionary(dictionary, "Unit", String.Empty)
        Me._unitCost = DataHelper.TryGetValueFromDictionary(dictionary, "UnitCost", Double.MinValue)
        Me._wasteQty = DataHelper.TryGetValueFromDictionary(dictionary, "WasteQty", Double.MinValue)
        Me._wasteValue = DataHelper.TryGetValueFromDictionary(dictionary, "WasteValue", Double.MinValue)
        Me._comments = DataHelper.TryGetValueFromDictionary(dictionary, "Comments", String.Empty)
        Me._wasteDate = DataHelper.TryGetValueFromDictionary(dictionary, "WasteDate", MxConstants.DATETIME_NULL)
        Me._wasteQty1 = DataHelper.TryGetValueFromDictionary(dictionary, "WasteQty1", Double.MinValue)
        Me._wasteQty2 = DataHelper.TryGetValueFromDictionary(dictionary, "WasteQty2", Double.MinValue)
        Me._wasteQty3 = DataHelper.TryGetValueFromDictionary(dictionary, "WasteQty3", Double.MinValue)
        Me._wasteUnit1 = DataHelper.TryGetValueFromDictionary(dictionary, "WasteUnit1", String.Empty)
        Me._wasteUnit2 = DataHelper.TryGetValueFromDictionary(dictionary, "WasteUnit2", String.Empty)
        Me._wasteUnit1ReadOnly = DataHelper.TryGetValueFromDictionary(dictionary, "WasteUnit1ReadOnly", Integer.MinValue)
        Me._wasteUnit2ReadOnly = DataHelper.TryGetValueFromDictionary(dictionary, "WasteUnit2ReadOnly", Integer.MinValue)
        Me._transactionSummaryID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionSummaryID", Long.MinValue)
        Me._source = DataHelper.TryGetValueFromDictionary(dictionary, "Source", String.Empty)
        Me._businessDay = DataHelper.TryGetValueFromDictionary(dictionary, "BusinessDay", CType(Nothing, Nullable(Of Date)))
    End Sub

#End Region

#Region "Public Properties"

    Public Overridable Property TransactionWasteID() As Long
        Get
            Return _transactionWasteID
        End Get
        Set(ByVal Value As Long)
            ' For a Long, comparing with Nothing means comparing with 0, and the three clauses
            ' together are true exactly when the value differs. Going from 0 to 7 passes the first
            ' clause; 7 to 9 and 7 to 0 pass the second; 7 to 7 passes none. Only on a change is
            ' the field stored, the Items cache dropped and PropertyChanged raised, so setting the
            ' same value again causes no event.
            If _transactionWasteID = Nothing AndAlso Not Value = Nothing OrElse _
                Not _transactionWasteID = Nothing AndAlso Not _transactionWasteID.Equals(Value) OrElse _
                Value = Nothing AndAlso Not _transactionWasteID = Nothing Then
                _transactionWasteID = Value
                ' Dropping the cache makes the next Items read rebuild from the fields. Without
                ' this, Items would keep reporting the old value.
                _items = Nothing
                ' Raised after the field and cache are updated, so handlers that read the property
                ' or Items see the new value.
                MyBase.OnPropertyChanged("TransactionWasteID")
            End If
        End Set
    End Property
    Public Overridable Property TradingDate() As Date
        Get
            Return _tradingDate
        End Get
        Set(ByVal Value As Date)
            ' For Date, Nothing is the default Date value, so this is again a plain differs test.
            ' MxConstants.DATETIME_NULL is compared like any other date, and a change to or from
            ' it raises the event.
            If _tradingDate = Nothing AndAlso Not Value = Nothing OrElse _
                Not _tradingDate = Nothing AndAlso Not _tradingDate.Equals(Value) OrElse _
                Value = Nothing AndAlso Not _tradingDate = Nothing Then
                _tradingDate = Value
                _items = Nothing
                MyBase.OnPropertyChanged("TradingDate")
            End If
        End Set
    End Property
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Long)
            If _entityID = Nothing AndAlso Not Value = Nothing OrElse _
                Not _entityID = Nothing AndAlso Not _entityID.Equals(Value) OrElse _
                Value = Nothing AndAlso Not _entityID = Nothing Then
                _entityID = Value
                _items = Nothing
                MyBase.OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Public Overridable Property SalesItemGroup() As String
        Get
            Return _salesItemGroup
        End Get
        Set(ByVal Value As String)
            ' For strings the clauses cover Nothing to a value, one value to a different value,
            ' and a value to Nothing. Because of short-circuiting, _salesItemGroup.Equals is
            ' reached only when Value is set and the first clause has failed, which means the
            ' field is not Nothing at that point. String.Equals is ordinal and case-sensitive: ab
            ' to AB raises the event, and so does Nothing to String.Empty.
            If _salesItemGroup Is Nothing AndAlso Value IsNot Nothing OrElse _
                Value IsNot Nothing AndAlso Not _salesItemGroup.Equals(Value) OrElse _
                Value Is Nothing AndAlso _salesItemGroup IsNot Nothing Then
                _salesItemGroup = Value
                _items = Nothing
                MyBase.OnPropertyChanged("SalesItemGroup")
            End If
        End Set
    End Property
    Public Overridable Property ItemSalesCategory() As String
        Get
            Return _itemSalesCategory
        End Get
        Set(ByVal Value As String)
            If _itemSalesCategory Is Nothing AndAlso Value IsNot Nothing OrElse _
                Value IsNot Nothing AndAlso Not _itemSalesCategory.Equals(Value) OrElse _
                Value Is Nothing AndAlso _itemSalesCategory IsNot Nothing Then
                _itemSalesCategory = Value
                _items = Nothing
                MyBase.OnPropertyChanged("ItemSalesCategory")
            End If
        End Set
    End Property
    Public Overridable Property Type() As String
        Get
            Return _type
        End Get
        Set(ByVal Value As String)
            If _type Is Nothing AndAlso Value IsNot Nothing OrElse _
                Value IsNot Nothing AndAlso Not _type.Equals(Value) OrElse _
                Value Is Nothing AndAlso _type IsNot Nothing Then
                _type = Value
                _items = Nothing
                MyBase.OnPropertyChanged("Type")
            End If
        End Set
    End Property
    Public Overridable Property TypeID() As Long
        Get
            Return _typeID
        End Get
        Set(ByVal Value As Long)
            If _typeID = Nothing AndAlso Not Value = Nothing OrElse _
                Not _typeID = Nothing AndAlso Not _typeID.Equals(Value) OrElse _
                Value = Nothing AndAlso Not _typeID = Nothing Then
                _typeID = Value
                _items = Nothing
                MyBase.OnPropertyChanged("TypeID")
            End If
        End Set
    End Property
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal Value As String)
            If _itemCode Is Nothing AndAlso Value IsNot Nothing OrElse _
                Value IsNot Nothing AndAlso Not _itemCode.Equals(Value) OrElse _
                Value Is Nothing AndAlso _itemCode IsNot Nothing Then
                _itemCode = Value
                _items = Nothing
                MyBase.OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            If _description Is Nothing AndAlso Value IsNot Nothing OrElse _
                Value IsNot Nothing AndAlso Not _description.Equals(Value) OrElse _
                Value Is Nothing AndAlso _description IsNot Nothing Then
                _description = Value
                _items = Nothing
                MyBase.OnPropertyChanged("Description")
            End If
        End Set
    End Property
    Public Overridable Property Unit() As String
        Get
            Return _unit
        End Get
        Set(ByVal Value As String)
            If _unit Is Nothing AndAlso Value IsNot Nothing OrElse _
                Value IsNot Nothing AndAlso Not _unit.Equals(Value) OrElse _
                Value Is Nothing AndAlso _unit IsNot Nothing Then
                _unit = Value
                _items = Nothing
                MyBase.OnPropertyChanged("Unit")
            End If
        End Set
    End Property
    Public Overridable Property UnitCost() As Double
        Get
            Return _unitCost
        End Get
        Set(ByVal Value As Double)
            ' For Double, Nothing is 0.0. Going from 0 to 2.5 or from 2.5 to 0 raises the event,
            ' while 2.5 to 2.5 does not. Double.MinValue, the reader fallback, is non-zero and is
            ' compared with Equals like any other value.
            If _unitCost = Nothing AndAlso Not Value = Nothing OrElse _
                Not _unitCost = Nothing AndAlso Not _unitCost.Equals(Value) OrElse _
                Value = Nothing AndAlso Not _unitCost = Nothing Then
                _unitCost = Value
                _items = Nothing
                MyBase.OnPropertyChanged("UnitCost")
            End If
        End Set
    End Property
    Public Overridable Property WasteQty() As Double
        Get
            Return _wasteQty
        End Get
        Set(ByVal Value As Double)
            If _wasteQty = Nothing AndAlso Not Value = Nothing OrElse _
                Not _wasteQty = Nothing AndAlso Not _wasteQty.Equals(Value) OrElse _
                Value = Nothing AndAlso Not _wasteQty = Nothing Then
                ' WasteQty and WasteQty1 to WasteQty3 are separate fields; no setter here copies
                ' or sums one into another.
                _wasteQty = Value
                _items = Nothing
                MyBase.OnPropertyChanged("WasteQty")
            End If
        End Set
    End Property
    Public Overridable Property WasteValue() As Double
        Get
            Return _wasteValue
        End Get
        Set(ByVal Value As Double)
            If _wasteValue = Nothing AndAlso Not Value = Nothing OrElse _
                Not _wasteValue = Nothing AndAlso Not _wasteValue.Equals(Value) OrElse _
                Value = Nothing AndAlso Not _wasteValue = Nothing Then
                ' WasteValue is stored as given and is not recomputed when WasteQty or UnitCost
                ' change.
                _wasteValue = Value
                _items = Nothing
                MyBase.OnPropertyChanged("WasteValue")
            End If
        End Set
    End Property
    Public Overridable Property Comments() As String
        Get
            Return _comments
        End Get
        Set(ByVal Value As String)
            If _comments Is Nothing AndAlso Value IsNot Nothing OrElse _
                Value IsNot Nothing AndAlso Not _comments.Equals(Value) OrElse _
                Value Is Nothing AndAlso _comments IsNot Nothing Then
                _comments = Value
                _items = Nothing
                MyBase.OnPropertyChanged("Comments")
            End If
        End Set
    End Property
    Public Overridable Property WasteDate() As Date
        Get
            Return _wasteDate
        End Get
        Set(ByVal Value As Date)
            If _wasteDate = Nothing AndAlso Not Value = Nothing OrElse _
                Not _wasteDate = Nothing AndAlso Not _wasteDate.Equals(Value) OrElse _
                Value = Nothing AndAlso Not _wasteDate = Nothing Then
                _wasteDate = Value
                _items = Nothing
                MyBase.OnPropertyChanged("WasteDate")
            End If
        End Set
    End Property
    Public Overridable Property WasteQty1() As Double
        Get
            Return _wasteQty1
        End Get
        Set(ByVal Value As Double)
            If _wasteQty1 = Nothing AndAlso Not Value = Nothing OrElse _
                Not _wasteQty1 = Nothing AndAlso Not _wasteQty1.Equals(Value) OrElse _
                Value = Nothing AndAlso Not _wasteQty1 = Nothing Then
                _wasteQty1 = Value
                _items = Nothing
                MyBase.OnPropertyChanged("WasteQty1")
            End If
        End Set
    End Property
    Public Overridable Property WasteQty2() As Double
        Get
            Return _wasteQty2
        End Get
        Set(ByVal Value As Double)
            If _wasteQty2 = Nothing AndAlso Not Value = Nothing OrElse _
                Not _wasteQty2 = Nothing AndAlso Not _wasteQty2.Equals(Value) OrElse _
                Value = Nothing AndAlso Not _wasteQty2 = Nothing Then
                _wasteQty2 = Value
                _items = Nothing
                MyBase.OnPropertyChanged("WasteQty2")
            End If
        End Set
    End Property
    Public Overridable Property WasteQty3() As Double
        Get
            Return _wasteQty3
        End Get
        Set(ByVal Value As Double)
            If _wasteQty3 = Nothing AndAlso Not Value = Nothing OrElse _
                Not _wasteQty3 = Nothing AndAlso Not _wasteQty3.Equals(Value) OrElse _
                Value = Nothing AndAlso Not _wasteQty3 = Nothing Then
                _wasteQty3 = Value
                _items = Nothing
                MyBase.OnPropertyChanged("WasteQty3")
            End If
        End Set
    End Property
    Public Overridable Property WasteUnit1() As String
        Get
            Return _wasteUnit1
        End Get
        Set(ByVal Value As String)
            If _wasteUnit1 Is Nothing AndAlso Value IsNot Nothing OrElse _
                Value IsNot Nothing AndAlso Not _wasteUnit1.Equals(Value) OrElse _
                Value Is Nothing AndAlso _wasteUnit1 IsNot Nothing Then
                _wasteUnit1 = Value
                _items = Nothing
                MyBase.OnPropertyChanged("WasteUnit1")
            End If
        End Set
    End Property
    Public Overridable Property WasteUnit2() As String
        Get
            Return _wasteUnit2
        End Get
        Set(ByVal Value As String)
            If _wasteUnit2 Is Nothing AndAlso Value IsNot Nothing OrElse _
                Value IsNot Nothing AndAlso Not _wasteUnit2.Equals(Value) OrElse _
                Value Is Nothing AndAlso _wasteUnit2 IsNot Nothing Then
                _wasteUnit2 = Value
                _items = Nothing
                MyBase.OnPropertyChanged("WasteUnit2")
            End If
        End Set
    End Property
    Public Overridable Property WasteUnit1ReadOnly() As Integer
        Get
            Return _wasteUnit1ReadOnly
        End Get
        Set(ByVal Value As Integer)
            ' The same differs test applies to Integer, with Nothing meaning 0. Integer.MinValue
            ' from the reader fallback counts as a real value, so moving from it to 0 raises the
            ' event.
            If _wasteUnit1ReadOnly = Nothing AndAlso Not Value = Nothing OrElse _
                Not _wasteUnit1ReadOnly = Nothing AndAlso Not _wasteUnit1ReadOnly.Equals(Value) OrElse _
                Value = Nothing AndAlso Not _wasteUnit1ReadOnly = Nothing Then
                _wasteUnit1ReadOnly = Value
                _items = Nothing
                MyBase.OnPropertyChanged("WasteUnit1ReadOnly")
            End If
        End Set
    End Property
    Public Overridable Property WasteUnit2ReadOnly() As Integer
        Get
            Return _wasteUnit2ReadOnly
        End Get
        Set(ByVal Value As Integer)
            If _wasteUnit2ReadOnly = Nothing AndAlso Not Value = Nothing OrElse _
                Not _wasteUnit2ReadOnly = Nothing AndAlso Not _wasteUnit2ReadOnly.Equals(Value) OrElse _
                Value = Nothing AndAlso Not _wasteUnit2ReadOnly = Nothing Then
                _wasteUnit2ReadOnly = Value
                _items = Nothing
                MyBase.OnPropertyChanged("WasteUnit2ReadOnly")
            End If
        End Set
    End Property
    Public Overridable Property TransactionSummaryID() As Long
        Get
            Return _transactionSummaryID
        End Get
        Set(ByVal Value As Long)
            If _transactionSummaryID = Nothing AndAlso Not Value = Nothing OrElse _
                Not _transactionSummaryID = Nothing AndAlso Not _transactionSummaryID.Equals(Value) OrElse _
                Value = Nothing AndAlso Not _transactionSummaryID = Nothing Then
                _transactionSummaryID = Value
                _items = Nothing
                MyBase.OnPropertyChanged("TransactionSummaryID")
            End If
        End Set
    End Property
    Public Overridable Property Source() As String
        Get
            Return _source
        End Get
        Set(ByVal Value As String)
            If _source Is Nothing AndAlso Value IsNot Nothing OrElse _
                Value IsNot Nothing AndAlso Not _source.Equals(Value) OrElse _
                Value Is Nothing AndAlso _source IsNot Nothing Then
                _source = Value
                _items = Nothing
                MyBase.OnPropertyChanged("Source")
            End If
        End Set
    End Property
    Public Overridable Property BusinessDay() As Nullable(Of Date)
        Get
            Return _businessDay
        End Get
        Set(ByVal Value As Nullable(Of Date))
            ' Nullable values are compared through HasValue rather than Nothing. None to a date, a
            ' date to a different date, and a date to none each raise the event; none to none does
            ' nothing. The middle clause checks both HasValue flags before reading Value, which
            ' throws on an empty Nullable.
            If Not _businessDay.HasValue AndAlso Value.HasValue OrElse _
                _businessDay.HasValue AndAlso Value.HasValue AndAlso _businessDay.Value <> Value.Value OrElse _
                Not Value.HasValue AndAlso _businessDay.HasValue Then
                _businessDay = Value
                _items = Nothing
                MyBase.OnPropertyChanged("BusinessDay")
            End If
        End Set
    End Property

#End Region

#Region "Private (Properties or) Fields"

    ''' <summary>
    ''' A name-to-value snapshot of all twenty-five fields, built on first read and kept until a
    ''' setter changes a field. XmlIgnore keeps it out of XML serialization.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt only when a setter has cleared it. The keys match the property names and the
            ' column names the reader and dictionary constructors look up.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TransactionWasteID", _transactionWasteID)
                _items.Add("TradingDate", _tradingDate)
                _items.Add("EntityID", _entityID)
                _items.Add("SalesItemGroup", _salesItemGroup)
                _items.Add("ItemSalesCategory", _itemSalesCategory)
                _items.Add("Type", _type)
                _items.Add("TypeID", _typeID)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("Unit", _unit)
                _items.Add("UnitCost", _unitCost)
                _items.Add("WasteQty", _wasteQty)
                _items.Add("WasteValue", _wasteValue)
                _items.Add("Comments", _comments)
                _items.Add("WasteDate", _wasteDate)
                _items.Add("WasteQty1", _wasteQty1)
                _items.Add("WasteQty2", _wasteQty2)
                _items.Add("WasteQty3", _wasteQty3)
                _items.Add("WasteUnit1", _wasteUnit1)
                _items.Add("WasteUnit2", _wasteUnit2)
                _items.Add("WasteUnit1ReadOnly", _wasteUnit1ReadOnly)
                _items.Add("WasteUnit2ReadOnly", _wasteUnit2ReadOnly)
                _items.Add("TransactionSummaryID", _transactionSummaryID)
                _items.Add("Source", _source)
                ' BusinessDay is boxed as a Nullable, so an empty one is stored as Nothing.
                _items.Add("BusinessDay", _businessDay)
            End If
            ' The same dictionary instance is returned on every read until a setter clears it, so
            ' entries changed by a caller persist until then.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' One instance shared by every caller of Empty, created on first use.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionWaste
    ''' <summary>
    ''' Builds the sentinel instance once, going through the property setters rather than the
    ''' fields.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionWaste
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionWaste
                With emptyInstance
                    ' Each assignment goes through its setter, so it takes effect only because it
                    ' differs from the default. 0 to Long.MinValue is stored, and for strings
                    ' Nothing to String.Empty is stored; each raises PropertyChanged on the new
                    ' object.
                    .TransactionWasteID = Long.MinValue
                    .TradingDate = MxConstants.DATETIME_NULL
                    .EntityID = Long.MinValue
                    .SalesItemGroup = String.Empty
                    .ItemSalesCategory = String.Empty
                    .Type = String.Empty
                    .TypeID = Long.MinValue
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .Unit = String.Empty
                    .UnitCost = Double.MinValue
                    .WasteQty = Double.MinValue
                    .WasteValue = Double.MinValue
                    .Comments = String.Empty
                    .WasteDate = MxConstants.DATETIME_NULL
                    .WasteQty1 = Double.MinValue
                    .WasteQty2 = Double.MinValue
                    .WasteQty3 = Double.MinValue
                    .WasteUnit1 = String.Empty
                    .WasteUnit2 = String.Empty
                    .WasteUnit1ReadOnly = Integer.MinValue
                    .WasteUnit2ReadOnly = Integer.MinValue
                    .TransactionSummaryID = Long.MinValue
                    .Source = String.Empty
                    ' The field is already an empty Nullable, so this setter call matches none of
                    ' its three clauses and raises no event.
                    .BusinessDay = Nothing
                End With
                _empty = emptyInstance
            End If
            ' Every later call returns this same object, so a change made through one caller's
            ' reference is seen by all others.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection by reflection on every call, in the same order as the constructor
    ''' arguments and Items.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyList As PropertyInfoCollection = New PropertyInfoCollection()
        ' GetType is fixed to this class, so calling this from a derived type still lists this
        ' class's properties, not the derived ones.
        Dim type As Type = GetType(TransactionWaste)
        ' GetProperty looks up the name as written and returns Nothing when no public property
        ' matches. Renaming a property without updating its string here therefore adds Nothing to
        ' the list.
        propertyList.Add(type.GetProperty("TransactionWasteID"))
        propertyList.Add(type.GetProperty("TradingDate"))
        propertyList.Add(type.GetProperty("EntityID"))
        propertyList.Add(type.GetProperty("SalesItemGroup"))
        propertyList.Add(type.GetProperty("ItemSalesCategory"))
        propertyList.Add(type.GetProperty("Type"))
        propertyList.Add(type.GetProperty("TypeID"))
        propertyList.Add(type.GetProperty("ItemCode"))
        propertyList.Add(type.GetProperty("Description"))
        propertyList.Add(type.GetProperty("Unit"))
        propertyList.Add(type.GetProperty("UnitCost"))
        propertyList.Add(type.GetProperty("WasteQty"))
        propertyList.Add(type.GetProperty("WasteValue"))
        propertyList.Add(type.GetProperty("Comments"))
        propertyList.Add(type.GetProperty("WasteDate"))
        propertyList.Add(type.GetProperty("WasteQty1"))
        propertyList.Add(type.GetProperty("WasteQty2"))
        propertyList.Add(type.GetProperty("WasteQty3"))
        propertyList.Add(type.GetProperty("WasteUnit1"))
        propertyList.Add(type.GetProperty("WasteUnit2"))
        propertyList.Add(type.GetProperty("WasteUnit1ReadOnly"))
        propertyList.Add(type.GetProperty("WasteUnit2ReadOnly"))
        propertyList.Add(type.GetProperty("TransactionSummaryID"))
        propertyList.Add(type.GetProperty("Source"))
        propertyList.Add(type.GetProperty("BusinessDay"))
        Return propertyList
    End Function

    ''' <summary>
    ''' Gives the same twenty-five properties as PropertyInformation. The same-named member of
    ''' TransactionStockAdjust is what TransactionStockAdjustList.CreateReader passes to
    ''' MxBusinessObjectDataReader.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

    ''' <summary>
    ''' Backing fields for the properties. Constructors write them directly, bypassing the change
    ''' checks and events. DebuggerBrowsable Never hides them so the debugger shows the properties
    ''' instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionWasteID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tradingDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemGroup As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemSalesCategory As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _type As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _typeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _unit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _unitCost As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wasteQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wasteValue As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _comments As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wasteDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wasteQty1 As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wasteQty2 As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wasteQty3 As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wasteUnit1 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wasteUnit2 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wasteUnit1ReadOnly As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wasteUnit2ReadOnly As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSummaryID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _source As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _businessDay As Nullable(Of Date)
    ''' <summary>
    ''' Cache behind Items: Nothing means it must be rebuilt, and every setter that stores a new
    ''' value resets it. Unlike the other fields it has no DebuggerBrowsable attribute, so it stays
    ''' visible in the debugger.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

End Class

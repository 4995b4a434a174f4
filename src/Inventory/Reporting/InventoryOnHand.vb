' Holds one row of an inventory on-hand report for an item: its grouping strings, inventory and
' reporting unit names, on-hand stock and value, stock-count figures and an apply date. Instances
' are filled from a data reader, from a dictionary or field by field. Each property setter raises
' a change notification and drops the lazily built Items dictionary, but only when the value
' really differs. The base class's conversion hooks are implemented here to pass the two quantity
' fields through its quantity conversions, with InventoryUnit as the base unit and DisplayUnit
' choosing between the two unit strings.
Imports System
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports System.ComponentModel
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data.DataHelper
Imports System.Data

Namespace Inventory.Reporting
	''' <summary>
	''' Field names, Items keys, reader columns, dictionary keys and PropertyInformation names all
	''' use the same twelve strings, so adding or renaming a field means updating each of those
	''' lists together.
	''' </summary>
	<Serializable()> _
	Public Class InventoryOnHand
        Inherits UOMConvertibleBase

        ''' <summary>
        ''' Backing fields are hidden from the debugger's variable view, leaving the public
        ''' properties as the visible state.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entity As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _stockTakeGroup As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemSubGroup As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _item As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _inventoryUnit As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _reportingUnit As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _onHandStock As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _onHandValue As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _stockCountValue As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _stockCountQuantity As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _applyDate As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As InventoryOnHand
        ''' <summary>
        ''' Cache behind Items; Nothing means it must be rebuilt, and every setter resets it to
        ''' Nothing after a real change.
        ''' </summary>
        Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#Region " Constructors "
        ''' <summary>
        ''' Leaves every field at its type default (0, Nothing, 0.0, the default Date), not the
        ''' MinValue and String.Empty markers used by Empty and the dictionary constructor, so a
        ''' default-constructed instance does not match Empty field for field.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns the fields directly, so no change notifications are raised; _items is still
        ''' Nothing, so the first Items read reflects these values.
        ''' </summary>
        Public Sub New(ByVal itemID As Long, ByVal entity As String, ByVal stockTakeGroup As String, ByVal itemSubGroup As String, ByVal item As String, ByVal inventoryUnit As String, ByVal reportingUnit As String, ByVal onHandStock As Double, ByVal onHandValue As Decimal, ByVal stockCountValue As Double, ByVal stockCountQuantity As Double, ByVal applyDate As Date)
            _itemID = itemID
            _entity = entity
            _stockTakeGroup = stockTakeGroup
            _itemSubGroup = itemSubGroup
            _item = item
            _inventoryUnit = inventoryUnit
            _reportingUnit = reportingUnit
            _onHandStock = onHandStock
            _onHandValue = onHandValue
            _stockCountValue = stockCountValue
            _stockCountQuantity = stockCountQuantity
            _applyDate = applyDate
        End Sub

        ''' <summary>
        ''' Closes the reader after reading, so use the two-argument overload with closeAfterRead
        ''' False when more rows must be read from the same reader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Text columns are given Nothing as their default here, while the dictionary constructor
        ''' uses String.Empty; the setters' change test treats those two as different values,
        ''' although CanBeConverted treats them alike.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _itemID = TryGetValueFromReader(reader, "ItemID", Long.MinValue)
            _entity = TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
            _stockTakeGroup = TryGetValueFromReader(reader, "StockTakeGroup", CType(Nothing, String))
            _itemSubGroup = TryGetValueFromReader(reader, "ItemSubGroup", CType(Nothing, String))
            _item = TryGetValueFromReader(reader, "Item", CType(Nothing, String))
            _inventoryUnit = TryGetValueFromReader(reader, "InventoryUnit", CType(Nothing, String))
            _reportingUnit = TryGetValueFromReader(reader, "ReportingUnit", CType(Nothing, String))
            _onHandStock = TryGetValueFromReader(reader, "OnHandStock", CType(Double.MinValue, Double))
            _onHandValue = TryGetValueFromReader(reader, "OnHandValue", CType(0, Decimal))
            _stockCountValue = TryGetValueFromReader(reader, "StockCountValue", CType(Double.MinValue, Double))
            _stockCountQuantity = TryGetValueFromReader(reader, "StockCountQuantity", CType(Double.MinValue, Double))
            _applyDate = TryGetValueFromReader(reader, "ApplyDate", MxConstants.DATETIME_NULL)
            ' Closing happens only after all twelve columns have been read, since a closed
            ' IDataReader can no longer supply values.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Reads the same twelve keys as the reader constructor, with String.Empty as the default
        ''' for text fields, matching the values Empty assigns.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _itemID = TryGetValueFromDictionary(dictionary, "ItemID", Long.MinValue)
            _entity = TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
            _stockTakeGroup = TryGetValueFromDictionary(dictionary, "StockTakeGroup", String.Empty)
            _itemSubGroup = TryGetValueFromDictionary(dictionary, "ItemSubGroup", String.Empty)
            _item = TryGetValueFromDictionary(dictionary, "Item", String.Empty)
            _inventoryUnit = TryGetValueFromDictionary(dictionary, "InventoryUnit", String.Empty)
            _reportingUnit = TryGetValueFromDictionary(dictionary, "ReportingUnit", String.Empty)
            _onHandStock = TryGetValueFromDictionary(dictionary, "OnHandStock", Double.MinValue)
            _onHandValue = TryGetValueFromDictionary(dictionary, "OnHandValue", CType(0, Decimal))
            _stockCountValue = TryGetValueFromDictionary(dictionary, "StockCountValue", Double.MinValue)
            _stockCountQuantity = TryGetValueFromDictionary(dictionary, "StockCountQuantity", Double.MinValue)
            _applyDate = TryGetValueFromDictionary(dictionary, "ApplyDate", MxConstants.DATETIME_NULL)
        End Sub

#End Region

        ''' <summary>
        ''' Excluded from XML serialization, so the cache is not written out alongside the
        ''' properties it mirrors.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built on the first read after construction or after a setter cleared it; the
                ' dictionary holds the field values as they were at build time, so editing its
                ' entries does not change the fields.
                If (_items Is Nothing) Then
                    _items = New System.Collections.Generic.Dictionary(Of String, Object)
                    _items.Add("ItemID", _itemID)
                    _items.Add("Entity", _entity)
                    _items.Add("StockTakeGroup", _stockTakeGroup)
                    _items.Add("ItemSubGroup", _itemSubGroup)
                    _items.Add("Item", _item)
                    _items.Add("InventoryUnit", _inventoryUnit)
                    _items.Add("ReportingUnit", _reportingUnit)
                    _items.Add("OnHandStock", _onHandStock)
                    _items.Add("OnHandValue", _onHandValue)
                    _items.Add("StockCountValue", _stockCountValue)
                    _items.Add("StockCountQuantity", _stockCountQuantity)
                    _items.Add("ApplyDate", _applyDate)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Built through the property setters on first access, after which every call returns that
        ''' same instance, so a caller that modifies it changes what all later callers see.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As InventoryOnHand
            Get
                If (_empty Is Nothing) Then
                    ' Starts from the parameterless constructor's type defaults; OnHandValue is
                    ' already 0, so setting it below raises no change notification.
                    Dim emptyInstance As New InventoryOnHand()
                    With emptyInstance
                        .ItemID = Long.MinValue
                        .Entity = String.Empty
                        .StockTakeGroup = String.Empty
                        .ItemSubGroup = String.Empty
                        .Item = String.Empty
                        .InventoryUnit = String.Empty
                        .ReportingUnit = String.Empty
                        .OnHandStock = Double.MinValue
                        .OnHandValue = 0
                        .StockCountValue = Double.MinValue
                        .StockCountQuantity = Double.MinValue
                        .ApplyDate = MxConstants.DATETIME_NULL

                    End With
                    _empty = emptyInstance
                End If

                Return _empty

            End Get
        End Property

        ''' <summary>
        ''' Looks up properties by name through reflection, in the same order as Items; GetProperty
        ''' returns Nothing when a string no longer matches a public property name, so these strings
        ''' must follow any rename.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim returnObject As New PropertyInfoCollection
            Dim type As Type = GetType(InventoryOnHand)
            returnObject.Add(type.GetProperty("ItemID"))
            returnObject.Add(type.GetProperty("Entity"))
            returnObject.Add(type.GetProperty("StockTakeGroup"))
            returnObject.Add(type.GetProperty("ItemSubGroup"))
            returnObject.Add(type.GetProperty("Item"))
            returnObject.Add(type.GetProperty("InventoryUnit"))
            returnObject.Add(type.GetProperty("ReportingUnit"))
            returnObject.Add(type.GetProperty("OnHandStock"))
            returnObject.Add(type.GetProperty("OnHandValue"))
            returnObject.Add(type.GetProperty("StockCountValue"))
            returnObject.Add(type.GetProperty("StockCountQuantity"))
            returnObject.Add(type.GetProperty("ApplyDate"))

            Return returnObject
        End Function

        Public Overridable Property ItemID() As Long
            Get
                Return _itemID
            End Get
            Set(ByVal value As Long)
                ' For value types, comparing with Nothing means comparing with the type's default
                ' (0 here), so the three clauses together mean old and new differ: 0 to 5 fires
                ' the first clause, 5 to 7 the second, 5 to 0 the third, and 5 to 5 reaches
                ' Return.
                If (_itemID = Nothing AndAlso Not value = Nothing) OrElse _
                        (Not value = Nothing AndAlso Not _itemID.Equals(value)) OrElse _
                        (value = Nothing AndAlso Not _itemID = Nothing) Then
                    _itemID = value
                    ' In every setter the cache is cleared before the change event is raised, so a
                    ' handler that reads Items during the event sees the new value.
                    _items = Nothing
                    OnPropertyChanged("ItemID")
                Else
                    Return 'Value has not changed
                End If
            End Set
        End Property

        Public Overridable Property Entity() As String
            Get
                Return _entity
            End Get
            Set(ByVal value As String)
                ' The clauses cover Nothing to text, text to different text, and text to Nothing;
                ' String.Equals is ordinal and case-sensitive, so "abc" to "ABC" counts as a
                ' change, and so does Nothing to String.Empty.
                If (_entity Is Nothing AndAlso Not value Is Nothing) OrElse _
                        (Not value Is Nothing AndAlso Not _entity.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _entity Is Nothing) Then
                    _entity = value
                    _items = Nothing
                    OnPropertyChanged("Entity")
                Else
                    Return 'Value has not changed
                End If
            End Set
        End Property

        Public Overridable Property StockTakeGroup() As String
            Get
                Return _stockTakeGroup
            End Get
            Set(ByVal value As String)
                ' Same change test as Entity, so a reader-built Nothing replaced by String.Empty
                ' still raises a notification.
                If (_stockTakeGroup Is Nothing AndAlso Not value Is Nothing) OrElse _
                        (Not value Is Nothing AndAlso Not _stockTakeGroup.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _stockTakeGroup Is Nothing) Then
                    _stockTakeGroup = value
                    _items = Nothing
                    OnPropertyChanged("StockTakeGroup")
                Else
                    Return 'Value has not changed
                End If
            End Set
        End Property

        Public Overridable Property ItemSubGroup() As String
            Get
                Return _itemSubGroup
            End Get
            Set(ByVal value As String)
                ' Same change test as Entity.
                If (_itemSubGroup Is Nothing AndAlso Not value Is Nothing) OrElse _
                        (Not value Is Nothing AndAlso Not _itemSubGroup.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _itemSubGroup Is Nothing) Then
                    _itemSubGroup = value
                    _items = Nothing
                    OnPropertyChanged("ItemSubGroup")
                Else
                    Return 'Value has not changed
                End If
            End Set
        End Property

        Public Overridable Property Item() As String
            Get
                Return _item
            End Get
            Set(ByVal value As String)
                ' Same change test as Entity.
                If (_item Is Nothing AndAlso Not value Is Nothing) OrElse _
                        (Not value Is Nothing AndAlso Not _item.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _item Is Nothing) Then
                    _item = value
                    _items = Nothing
                    OnPropertyChanged("Item")
                Else
                    Return 'Value has not changed
                End If
            End Set
        End Property

        Public Overridable Property InventoryUnit() As String
            Get
                Return _inventoryUnit
            End Get
            Set(ByVal value As String)
                ' Same change test as Entity; a change here also affects CanBeConverted,
                ' DisplayUnit and BaseUnit, which read this property.
                If (_inventoryUnit Is Nothing AndAlso Not value Is Nothing) OrElse _
                        (Not value Is Nothing AndAlso Not _inventoryUnit.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _inventoryUnit Is Nothing) Then
                    _inventoryUnit = value
                    _items = Nothing
                    OnPropertyChanged("InventoryUnit")
                Else
                    Return 'Value has not changed
                End If
            End Set
        End Property

        Public Overridable Property ReportingUnit() As String
            Get
                Return _reportingUnit
            End Get
            Set(ByVal value As String)
                ' Same change test as Entity; a change here can switch DisplayUnit between the two
                ' unit strings.
                If (_reportingUnit Is Nothing AndAlso Not value Is Nothing) OrElse _
                        (Not value Is Nothing AndAlso Not _reportingUnit.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _reportingUnit Is Nothing) Then
                    _reportingUnit = value
                    _items = Nothing
                    OnPropertyChanged("ReportingUnit")
                Else
                    Return 'Value has not changed
                End If
            End Set
        End Property

        Public Overridable Property OnHandStock() As Double
            Get
                Return _onHandStock
            End Get
            Set(ByVal value As Double)
                ' Same test as ItemID with 0.0 as the default; Double.Equals treats NaN as equal
                ' to NaN, so NaN over NaN is unchanged, and -0.0 over 0.0 is also unchanged
                ' because both compare equal to 0.
                If (_onHandStock = Nothing AndAlso Not value = Nothing) OrElse _
                        (Not value = Nothing AndAlso Not _onHandStock.Equals(value)) OrElse _
                        (value = Nothing AndAlso Not _onHandStock = Nothing) Then
                    _onHandStock = value
                    _items = Nothing
                    OnPropertyChanged("OnHandStock")
                Else
                    Return 'Value has not changed
                End If
            End Set
        End Property

        Public Overridable Property OnHandValue() As Decimal
            Get
                Return _onHandValue
            End Get
            Set(ByVal value As Decimal)
                ' Decimal comparison is by numeric value, so assigning 1.0 over 1.00 is treated as
                ' unchanged and the stored value keeps its old scale.
                If (_onHandValue = Nothing AndAlso Not value = Nothing) OrElse _
                        (Not value = Nothing AndAlso Not _onHandValue.Equals(value)) OrElse _
                        (value = Nothing AndAlso Not _onHandValue = Nothing) Then
                    _onHandValue = value
                    _items = Nothing
                    OnPropertyChanged("OnHandValue")
                Else
                    Return 'Value has not changed
                End If
            End Set
        End Property

        Public Overridable Property StockCountValue() As Double
            Get
                Return _stockCountValue
            End Get
            Set(ByVal value As Double)
                ' Same test as OnHandStock; this figure is not touched by the unit conversions
                ' below.
                If (_stockCountValue = Nothing AndAlso Not value = Nothing) OrElse _
                        (Not value = Nothing AndAlso Not _stockCountValue.Equals(value)) OrElse _
                        (value = Nothing AndAlso Not _stockCountValue = Nothing) Then
                    _stockCountValue = value
                    _items = Nothing
                    OnPropertyChanged("StockCountValue")
                Else
                    Return 'Value has not changed
                End If
            End Set
        End Property

        Public Overridable Property StockCountQuantity() As Double
            Get
                Return _stockCountQuantity
            End Get
            Set(ByVal value As Double)
                ' Same test as OnHandStock; this quantity is rewritten through this setter by both
                ' conversion methods.
                If (_stockCountQuantity = Nothing AndAlso Not value = Nothing) OrElse _
                        (Not value = Nothing AndAlso Not _stockCountQuantity.Equals(value)) OrElse _
                        (value = Nothing AndAlso Not _stockCountQuantity = Nothing) Then
                    _stockCountQuantity = value
                    _items = Nothing
                    OnPropertyChanged("StockCountQuantity")
                Else
                    Return 'Value has not changed
                End If
            End Set
        End Property

        Public Overridable Property ApplyDate() As Date
            Get
                Return _applyDate
            End Get
            Set(ByVal value As Date)
                ' Nothing for Date is the default Date value, so the first and third clauses treat
                ' that value as the unset state.
                If (_applyDate = Nothing AndAlso Not value = Nothing) OrElse _
                        (Not value = Nothing AndAlso Not _applyDate.Equals(value)) OrElse _
                        (value = Nothing AndAlso Not _applyDate = Nothing) Then
                    _applyDate = value
                    _items = Nothing
                    OnPropertyChanged("ApplyDate")
                Else
                    Return 'Value has not changed
                End If
            End Set
        End Property

#Region " Conversions "

        ''' <summary>
        ''' Writes through the properties rather than the fields, so each converted quantity clears
        ''' the Items cache and raises its change notification; OnHandValue and StockCountValue are
        ''' left as they are, and a field still holding Double.MinValue is passed to the conversion
        ''' like any other number.
        ''' </summary>
        Protected Overrides Sub ConvertValuesToBaseUnits()
            Me.OnHandStock = ConvertQuantityToBaseUnits(Me.OnHandStock)
            Me.StockCountQuantity = ConvertQuantityToBaseUnits(Me.StockCountQuantity)
        End Sub

        ''' <summary>
        ''' Covers the same two quantities as ConvertValuesToBaseUnits; the two methods must list
        ''' the same fields, or a conversion one way and back would leave a quantity in a different
        ''' unit.
        ''' </summary>
        Protected Overrides Sub ConvertValuesToDisplayUnits()
            Me.OnHandStock = ConvertQuantityToDisplayUnits(Me.OnHandStock)
            Me.StockCountQuantity = ConvertQuantityToDisplayUnits(Me.StockCountQuantity)
        End Sub

        ''' <summary>
        ''' Returns ReportingUnit only when reporting units are selected and CanBeConverted finds
        ''' both unit strings non-empty; otherwise, for example with ReportingUnit empty, it returns
        ''' InventoryUnit, which is also BaseUnit.
        ''' </summary>
        Public Overrides ReadOnly Property DisplayUnit() As String
            Get
                If CanBeConverted() Then
                    Select Case Me.UnitsToDisplay
                        Case UOMUnit.ReportingUnit
                            Return Me.ReportingUnit
                    End Select
                End If

                Return Me.InventoryUnit
            End Get
        End Property

        ''' <summary>
        ''' Only the reporting-unit display mode can convert, and only when both unit strings are
        ''' non-empty; any other UnitsToDisplay value returns False, as does Nothing or String.Empty
        ''' in either unit.
        ''' </summary>
        Public Overrides Function CanBeConverted() As Boolean
            Select Case Me.UnitsToDisplay
                Case UOMUnit.ReportingUnit
                    Return Not String.IsNullOrEmpty(Me.InventoryUnit) AndAlso _
                        Not String.IsNullOrEmpty(Me.ReportingUnit)
            End Select
            Return False
        End Function

        ''' <summary>
        ''' The inventory unit is the base unit, the same string DisplayUnit returns when conversion
        ''' is not possible.
        ''' </summary>
        Public Overrides ReadOnly Property BaseUnit() As String
            Get
                Return Me.InventoryUnit
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Returns the same reflected set as PropertyInformation, whose property names match the
        ''' column names the reader constructor reads.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class
End Namespace

' Defines a serializable record for one inventory count report line: item identity and grouping
' text, an apply date, four stock-on-hand figures, closing stock, closing value and quantity, and
' the inventory and reporting units. It can be filled from positional arguments, a DataRow, an
' IDataReader or an IDictionary, each looked up by the same column names. Every property setter
' raises a change notification only when the value really differs, and it clears the lazily built
' Items dictionary, so that cache always reflects current field values. The unit-of-measure
' overrides tell the inherited base class which unit is the base unit, when conversion is allowed
' and which quantities it rescales. UnitCost and ClosingValue are then derived from the stored
' figures after any conversion.
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Inventory.Reporting
    <Serializable()> _
    Public Class CountReportByApplyDate : Inherits UOMConvertibleBase

#Region " Constructors "
        ''' <summary>
        ''' Leaves every field at its language default (0, Nothing, the zero Date), unlike the
        ''' loading constructors, which use MinValue-style markers for absent data.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Assigns the backing fields directly instead of going through the properties, so no
        ''' change notifications are raised and the Items cache stays unbuilt until it is first
        ''' read.
        ''' </summary>
        Public Sub New(ByVal itemID As Long, ByVal itemType As String, ByVal withinPeriod As String, ByVal entity As String, ByVal stockTakeGroup As String, ByVal itemSubGroup As String, ByVal item As String, ByVal inventoryUnit As String, ByVal applyDate As Date, ByVal stockOnHand1 As Double, ByVal stockOnHand2 As Double, ByVal stockOnHand3 As Double, ByVal stockOnHand4 As Double, ByVal closingStock As Double, ByVal closing_Value As Decimal, ByVal closing_Quantity As Decimal, ByVal reportingUnit As String, ByVal invUnitCost As Decimal)
            MyBase.New()
            _itemID = itemID
            _itemType = itemType
            _withinPeriod = withinPeriod
            _entity = entity
            _stockTakeGroup = stockTakeGroup
            _itemSubGroup = itemSubGroup
            _item = item
            _inventoryUnit = inventoryUnit
            _applyDate = applyDate
            _stockOnHand1 = stockOnHand1
            _stockOnHand2 = stockOnHand2
            _stockOnHand3 = stockOnHand3
            _stockOnHand4 = stockOnHand4
            _closingStock = closingStock
            _closing_Value = closing_Value
            _closing_Quantity = closing_Quantity
            _reportingUnit = reportingUnit
            _invUnitCost = invUnitCost

        End Sub

        ''' <summary>
        ''' Each column is read through DataHelper with a per-type fallback: Long.MinValue,
        ''' Double.MinValue and Decimal.MinValue for numbers, Nothing for text, and the shared
        ''' null-date constant for ApplyDate. Code that consumes these values must treat those
        ''' markers as "no data" rather than as real figures.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            MyBase.New()
            ' The column names used here are the same keys that Items and PropertyInformation use,
            ' so renaming a column means changing all three places.
            _itemID = DataHelper.TryGetValueFromRow(Of Long)(row, "ItemID", Long.MinValue)
            _itemType = DataHelper.TryGetValueFromRow(Of String)(row, "ItemType", Nothing)
            _withinPeriod = DataHelper.TryGetValueFromRow(Of String)(row, "WithinPeriod", Nothing)
            _entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
            _stockTakeGroup = DataHelper.TryGetValueFromRow(Of String)(row, "StockTakeGroup", Nothing)
            _itemSubGroup = DataHelper.TryGetValueFromRow(Of String)(row, "ItemSubGroup", Nothing)
            _item = DataHelper.TryGetValueFromRow(Of String)(row, "Item", Nothing)
            _inventoryUnit = DataHelper.TryGetValueFromRow(Of String)(row, "InventoryUnit", Nothing)
            _applyDate = DataHelper.TryGetValueFromRow(Of Date)(row, "ApplyDate", MxConstants.DATETIME_NULL)
            _stockOnHand1 = DataHelper.TryGetValueFromRow(Of Double)(row, "StockOnHand1", Double.MinValue)
            _stockOnHand2 = DataHelper.TryGetValueFromRow(Of Double)(row, "StockOnHand2", Double.MinValue)
            _stockOnHand3 = DataHelper.TryGetValueFromRow(Of Double)(row, "StockOnHand3", Double.MinValue)
            _stockOnHand4 = DataHelper.TryGetValueFromRow(Of Double)(row, "StockOnHand4", Double.MinValue)
            _closingStock = DataHelper.TryGetValueFromRow(Of Double)(row, "ClosingStock", Double.MinValue)
            _closing_Value = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Closing_Value", Decimal.MinValue)
            _closing_Quantity = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Closing_Quantity", Decimal.MinValue)
            _reportingUnit = DataHelper.TryGetValueFromRow(Of String)(row, "ReportingUnit", Nothing)
            _invUnitCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "InvUnitCost", Decimal.MinValue)

        End Sub

        ''' <summary>
        ''' Delegates with closeAfterRead set to True, so the reader is closed once this single
        ''' record has been read and no further records can be taken from it.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            MyClass.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads the fields of the record the reader is currently on, with the same fallbacks as
        ''' the DataRow constructor. Pass False for closeAfterRead when building several objects
        ''' from one reader in a loop; the caller then owns closing it.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            _itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
            _itemType = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemType", Nothing)
            _withinPeriod = DataHelper.TryGetValueFromReader(Of String)(reader, "WithinPeriod", Nothing)
            _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
            _stockTakeGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeGroup", Nothing)
            _itemSubGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemSubGroup", Nothing)
            _item = DataHelper.TryGetValueFromReader(Of String)(reader, "Item", Nothing)
            _inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
            _applyDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "ApplyDate", MxConstants.DATETIME_NULL)
            _stockOnHand1 = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockOnHand1", Double.MinValue)
            _stockOnHand2 = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockOnHand2", Double.MinValue)
            _stockOnHand3 = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockOnHand3", Double.MinValue)
            _stockOnHand4 = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockOnHand4", Double.MinValue)
            _closingStock = DataHelper.TryGetValueFromReader(Of Double)(reader, "ClosingStock", Double.MinValue)
            _closing_Value = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Closing_Value", Decimal.MinValue)
            _closing_Quantity = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Closing_Quantity", Decimal.MinValue)
            _reportingUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "ReportingUnit", Nothing)
            _invUnitCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "InvUnitCost", Decimal.MinValue)
            ' Closing happens only after every field has been read, because IDataReader values
            ' cannot be read once the reader is closed.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Uses the same keys and numeric fallbacks as the row and reader constructors, but text
        ''' fields fall back to String.Empty instead of Nothing. A missing key here therefore yields
        ''' "" where the other constructors yield Nothing, which affects String.IsNullOrEmpty checks
        ''' only in that both count as empty.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            _itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
            _itemType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemType", String.Empty)
            _withinPeriod = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "WithinPeriod", String.Empty)
            _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
            _stockTakeGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeGroup", String.Empty)
            _itemSubGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemSubGroup", String.Empty)
            _item = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Item", String.Empty)
            _inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
            _applyDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "ApplyDate", MxConstants.DATETIME_NULL)
            _stockOnHand1 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockOnHand1", Double.MinValue)
            _stockOnHand2 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockOnHand2", Double.MinValue)
            _stockOnHand3 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockOnHand3", Double.MinValue)
            _stockOnHand4 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockOnHand4", Double.MinValue)
            _closingStock = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ClosingStock", Double.MinValue)
            _closing_Value = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Closing_Value", Decimal.MinValue)
            _closing_Quantity = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Closing_Quantity", Decimal.MinValue)
            _reportingUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportingUnit", String.Empty)
            _invUnitCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "InvUnitCost", Decimal.MinValue)
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' XmlIgnore keeps this computed dictionary out of XML serialization, so only the real
        ''' properties are written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built only on first access after construction or after any setter has cleared
                ' it. Repeated reads return the same dictionary object, so a caller that edits it
                ' changes what later reads see until the next property change rebuilds it.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' Values are boxed copies taken now. A later direct field change that bypasses
                    ' the setters would not be reflected, but every setter below resets _items to
                    ' Nothing.
                    _items.Add("ItemID", _itemID)
                    _items.Add("ItemType", _itemType)
                    _items.Add("WithinPeriod", _withinPeriod)
                    _items.Add("Entity", _entity)
                    _items.Add("StockTakeGroup", _stockTakeGroup)
                    _items.Add("ItemSubGroup", _itemSubGroup)
                    _items.Add("Item", _item)
                    _items.Add("InventoryUnit", _inventoryUnit)
                    _items.Add("ApplyDate", _applyDate)
                    _items.Add("StockOnHand1", _stockOnHand1)
                    _items.Add("StockOnHand2", _stockOnHand2)
                    _items.Add("StockOnHand3", _stockOnHand3)
                    _items.Add("StockOnHand4", _stockOnHand4)
                    _items.Add("ClosingStock", _closingStock)
                    _items.Add("Closing_Value", _closing_Value)
                    _items.Add("Closing_Quantity", _closing_Quantity)
                    _items.Add("ReportingUnit", _reportingUnit)
                    _items.Add("InvUnitCost", _invUnitCost)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region " Shared "

        ''' <summary>
        ''' Lazily creates one shared instance whose fields hold the "no data" markers. The same
        ''' object is returned on every call, so any property set on it is seen by all callers of
        ''' Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As CountReportByApplyDate
            Get
                If _empty Is Nothing Then
                    ' Values are assigned through the properties rather than the fields. Each
                    ' assignment therefore goes through the change check, and most of them raise a
                    ' notification because they differ from the new instance's defaults (for
                    ' example 0 becoming Long.MinValue).
                    Dim emptyInstance As New CountReportByApplyDate
                    With emptyInstance
                        ' The text properties are set to String.Empty here, matching the
                        ' dictionary constructor rather than the Nothing used by the row and
                        ' reader constructors.
                        .ItemID = Long.MinValue
                        .ItemType = String.Empty
                        .WithinPeriod = String.Empty
                        .Entity = String.Empty
                        .StockTakeGroup = String.Empty
                        .ItemSubGroup = String.Empty
                        .Item = String.Empty
                        .InventoryUnit = String.Empty
                        .ApplyDate = MxConstants.DATETIME_NULL
                        .StockOnHand1 = Double.MinValue
                        .StockOnHand2 = Double.MinValue
                        .StockOnHand3 = Double.MinValue
                        .StockOnHand4 = Double.MinValue
                        .ClosingStock = Double.MinValue
                        .Closing_Value = Decimal.MinValue
                        .Closing_Quantity = Decimal.MinValue
                        .ReportingUnit = String.Empty
                        .InvUnitCost = Decimal.MinValue
                    End With
                    ' The shared field is assigned only after the instance is fully populated, so
                    ' a caller that sees _empty set never sees a half-filled object.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a fresh collection on every call by looking up each public property by name
        ''' through reflection, in the same order as the Items keys. A property renamed without
        ''' updating its string here would make GetProperty return Nothing for that entry.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim properties = New RENVATEC.Utilities.PropertyInfoCollection
            Dim t As Type = GetType(CountReportByApplyDate)
            properties.Add(t.GetProperty("ItemID"))
            properties.Add(t.GetProperty("ItemType"))
            properties.Add(t.GetProperty("WithinPeriod"))
            properties.Add(t.GetProperty("Entity"))
            properties.Add(t.GetProperty("StockTakeGroup"))
            properties.Add(t.GetProperty("ItemSubGroup"))
            properties.Add(t.GetProperty("Item"))
            properties.Add(t.GetProperty("InventoryUnit"))
            properties.Add(t.GetProperty("ApplyDate"))
            properties.Add(t.GetProperty("StockOnHand1"))
            properties.Add(t.GetProperty("StockOnHand2"))
            properties.Add(t.GetProperty("StockOnHand3"))
            properties.Add(t.GetProperty("StockOnHand4"))
            properties.Add(t.GetProperty("ClosingStock"))
            properties.Add(t.GetProperty("Closing_Value"))
            properties.Add(t.GetProperty("Closing_Quantity"))
            properties.Add(t.GetProperty("ReportingUnit"))
            properties.Add(t.GetProperty("InvUnitCost"))
            Return properties
        End Function

        ''' <summary>
        ''' Readers use exactly the same property list as PropertyInformation, so both always stay
        ''' in step.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

#Region " Properties "
        ''' <summary>
        ''' The base unit for conversions is always the item's inventory unit.
        ''' </summary>
        Public Overrides ReadOnly Property BaseUnit() As String
            Get
                Return InventoryUnit
            End Get
        End Property

        ''' <summary>
        ''' Starts from False, so any UnitsToDisplay value other than ReportingUnit disallows
        ''' conversion.
        ''' </summary>
        Public Overrides Function CanBeConverted() As Boolean
            Dim result As Boolean = False
            Select Case UnitsToDisplay
                Case UOMUnit.ReportingUnit
                    ' Conversion needs both ends named. For example, InventoryUnit "EA" with
                    ' ReportingUnit "" gives False, and so does Nothing in either property.
                    result = Not String.IsNullOrEmpty(InventoryUnit) AndAlso Not String.IsNullOrEmpty(ReportingUnit)
            End Select
            Return result
        End Function

        ''' <summary>
        ''' Only StockOnHand3, Closing_Quantity and ClosingStock are rescaled. StockOnHand1,
        ''' StockOnHand2, StockOnHand4, Closing_Value and InvUnitCost keep their stored figures
        ''' whichever unit is chosen.
        ''' </summary>
        Protected Overrides Sub ConvertValuesToBaseUnits()
            ' Writes go through the property setters, so each changed value raises its own
            ' notification and clears the Items cache.
            StockOnHand3 = ConvertQuantityToBaseUnits(StockOnHand3)
            Closing_Quantity = ConvertQuantityToBaseUnits(Closing_Quantity)
            ClosingStock = ConvertQuantityToBaseUnits(ClosingStock)
        End Sub

        ''' <summary>
        ''' Applies the same three quantities as ConvertValuesToBaseUnits, so a round trip through
        ''' both touches the same set of fields.
        ''' </summary>
        Protected Overrides Sub ConvertValuesToDisplayUnits()
            StockOnHand3 = ConvertQuantityToDisplayUnits(StockOnHand3)
            Closing_Quantity = ConvertQuantityToDisplayUnits(Closing_Quantity)
            ClosingStock = ConvertQuantityToDisplayUnits(ClosingStock)
        End Sub

        ''' <summary>
        ''' Returns ReportingUnit only when CanBeConverted passes and the display choice is
        ''' ReportingUnit. In every other case, including an empty ReportingUnit, it falls back to
        ''' InventoryUnit.
        ''' </summary>
        Public Overrides ReadOnly Property DisplayUnit() As String
            Get
                If CanBeConverted() Then
                    Select Case UnitsToDisplay
                        Case UOMUnit.ReportingUnit
                            Return ReportingUnit
                    End Select
                End If
                Return InventoryUnit
            End Get
        End Property

        ''' <summary>
        ''' Cost per unit of Closing_Quantity, computed in Decimal and then converted to Double.
        ''' Because Closing_Quantity is rescaled by unit conversion while Closing_Value is not, the
        ''' result is a cost per whatever unit Closing_Quantity is currently expressed in.
        ''' </summary>
        Public ReadOnly Property UnitCost() As Double
            Get
                ' Decimal division by zero throws DivideByZeroException, so a zero quantity yields
                ' a cost of 0 instead.
                If Closing_Quantity <> 0 Then
                    ' For example, Closing_Value 150 and Closing_Quantity 12 give 12.5.
                    Return CDbl(Closing_Value / Closing_Quantity)
                Else
                    Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Derived rather than stored, so it follows the current ClosingStock and UnitCost each
        ''' time it is read.
        ''' </summary>
        Public ReadOnly Property ClosingValue() As Double
            Get
                ' ClosingStock and Closing_Quantity are converted by the same calls, so both are
                ' in the same unit when multiplied. For example, ClosingStock 10 times a UnitCost
                ' of 12.5 gives 125.
                Return CDbl(ClosingStock * UnitCost)
            End Get
        End Property


        ''' <summary>
        ''' Backing fields are hidden from debugger variable windows so that the public properties
        ''' are what a developer inspects.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemType As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _withinPeriod As String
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
        Private _applyDate As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _stockOnHand1 As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _stockOnHand2 As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _stockOnHand3 As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _stockOnHand4 As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _closingStock As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _closing_Value As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _closing_Quantity As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _reportingUnit As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _invUnitCost As Decimal
        ''' <summary>
        ''' Shared across all instances and filled once by the Empty property.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As CountReportByApplyDate
        ''' <summary>
        ''' Cache for the Items property. Nothing means "rebuild on next read", and every setter
        ''' resets it to that.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' For value-type properties like this one, CObj boxing never yields Nothing, so the
        ''' setter's condition reduces to Not _itemID.Equals(value). Setting the value it already
        ''' holds does nothing: no notification and no cache reset.
        ''' </summary>
        Public Overridable Property ItemID() As Long
            Get
                Return _itemID
            End Get
            Set(ByVal value As Long)
                If CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing) Then
                    _itemID = value
                    _items = Nothing
                    OnPropertyChanged("ItemID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' For text properties the change check treats Nothing-to-Nothing as no change and
        ''' Nothing-to-text or text-to-Nothing as a change. Otherwise it compares with
        ''' String.Equals, which is ordinal and case-sensitive, so "ea" replacing "EA" counts as a
        ''' change.
        ''' </summary>
        Public Overridable Property ItemType() As String
            Get
                Return _itemType
            End Get
            Set(ByVal value As String)
                ' AndAlso binds tighter than OrElse, and the first clause catches a Nothing field
                ' before _itemType.Equals could be called on it. Keep that ordering if this
                ' condition is rewritten.
                If _itemType Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _itemType.Equals(value) OrElse value Is Nothing AndAlso _itemType IsNot Nothing) Then
                    _itemType = value
                    _items = Nothing
                    OnPropertyChanged("ItemType")
                End If
            End Set
        End Property

        Public Overridable Property WithinPeriod() As String
            Get
                Return _withinPeriod
            End Get
            Set(ByVal value As String)
                If _withinPeriod Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _withinPeriod.Equals(value) OrElse value Is Nothing AndAlso _withinPeriod IsNot Nothing) Then
                    _withinPeriod = value
                    _items = Nothing
                    OnPropertyChanged("WithinPeriod")
                End If
            End Set
        End Property

        Public Overridable Property Entity() As String
            Get
                Return _entity
            End Get
            Set(ByVal value As String)
                If _entity Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value) OrElse value Is Nothing AndAlso _entity IsNot Nothing) Then
                    _entity = value
                    _items = Nothing
                    OnPropertyChanged("Entity")
                End If
            End Set
        End Property

        Public Overridable Property StockTakeGroup() As String
            Get
                Return _stockTakeGroup
            End Get
            Set(ByVal value As String)
                If _stockTakeGroup Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _stockTakeGroup.Equals(value) OrElse value Is Nothing AndAlso _stockTakeGroup IsNot Nothing) Then
                    _stockTakeGroup = value
                    _items = Nothing
                    OnPropertyChanged("StockTakeGroup")
                End If
            End Set
        End Property

        Public Overridable Property ItemSubGroup() As String
            Get
                Return _itemSubGroup
            End Get
            Set(ByVal value As String)
                If _itemSubGroup Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _itemSubGroup.Equals(value) OrElse value Is Nothing AndAlso _itemSubGroup IsNot Nothing) Then
                    _itemSubGroup = value
                    _items = Nothing
                    OnPropertyChanged("ItemSubGroup")
                End If
            End Set
        End Property

        Public Overridable Property Item() As String
            Get
                Return _item
            End Get
            Set(ByVal value As String)
                If _item Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _item.Equals(value) OrElse value Is Nothing AndAlso _item IsNot Nothing) Then
                    _item = value
                    _items = Nothing
                    OnPropertyChanged("Item")
                End If
            End Set
        End Property

        Public Overridable Property InventoryUnit() As String
            Get
                Return _inventoryUnit
            End Get
            Set(ByVal value As String)
                If _inventoryUnit Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value) OrElse value Is Nothing AndAlso _inventoryUnit IsNot Nothing) Then
                    _inventoryUnit = value
                    _items = Nothing
                    OnPropertyChanged("InventoryUnit")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Date is a value type, so only a differing Equals result triggers the update. Replacing
        ''' the null-date constant with itself is ignored.
        ''' </summary>
        Public Overridable Property ApplyDate() As Date
            Get
                Return _applyDate
            End Get
            Set(ByVal value As Date)
                If CObj(_applyDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _applyDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_applyDate) IsNot Nothing) Then
                    _applyDate = value
                    _items = Nothing
                    OnPropertyChanged("ApplyDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Double.Equals treats NaN as equal to NaN, so assigning NaN over NaN raises no
        ''' notification even though NaN = NaN is False.
        ''' </summary>
        Public Overridable Property StockOnHand1() As Double
            Get
                Return _stockOnHand1
            End Get
            Set(ByVal value As Double)
                If CObj(_stockOnHand1) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _stockOnHand1.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_stockOnHand1) IsNot Nothing) Then
                    _stockOnHand1 = value
                    _items = Nothing
                    OnPropertyChanged("StockOnHand1")
                End If
            End Set
        End Property

        Public Overridable Property StockOnHand2() As Double
            Get
                Return _stockOnHand2
            End Get
            Set(ByVal value As Double)
                If CObj(_stockOnHand2) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _stockOnHand2.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_stockOnHand2) IsNot Nothing) Then
                    _stockOnHand2 = value
                    _items = Nothing
                    OnPropertyChanged("StockOnHand2")
                End If
            End Set
        End Property

        ''' <summary>
        ''' One of the three quantities rescaled by the unit conversion overrides, so its value
        ''' depends on the current display unit.
        ''' </summary>
        Public Overridable Property StockOnHand3() As Double
            Get
                Return _stockOnHand3
            End Get
            Set(ByVal value As Double)
                If CObj(_stockOnHand3) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _stockOnHand3.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_stockOnHand3) IsNot Nothing) Then
                    _stockOnHand3 = value
                    _items = Nothing
                    OnPropertyChanged("StockOnHand3")
                End If
            End Set
        End Property

        Public Overridable Property StockOnHand4() As Double
            Get
                Return _stockOnHand4
            End Get
            Set(ByVal value As Double)
                If CObj(_stockOnHand4) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _stockOnHand4.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_stockOnHand4) IsNot Nothing) Then
                    _stockOnHand4 = value
                    _items = Nothing
                    OnPropertyChanged("StockOnHand4")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Rescaled with Closing_Quantity during unit conversion and multiplied by UnitCost in
        ''' ClosingValue.
        ''' </summary>
        Public Overridable Property ClosingStock() As Double
            Get
                Return _closingStock
            End Get
            Set(ByVal value As Double)
                If CObj(_closingStock) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _closingStock.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_closingStock) IsNot Nothing) Then
                    _closingStock = value
                    _items = Nothing
                    OnPropertyChanged("ClosingStock")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Never rescaled by conversion. It is the numerator of UnitCost.
        ''' </summary>
        Public Overridable Property Closing_Value() As Decimal
            Get
                Return _closing_Value
            End Get
            Set(ByVal value As Decimal)
                If CObj(_closing_Value) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _closing_Value.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_closing_Value) IsNot Nothing) Then
                    _closing_Value = value
                    _items = Nothing
                    OnPropertyChanged("Closing_Value")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Decimal Equals ignores trailing zeros, so 12.0 replacing 12 is not treated as a change.
        ''' </summary>
        Public Overridable Property Closing_Quantity() As Decimal
            Get
                Return _closing_Quantity
            End Get
            Set(ByVal value As Decimal)
                If CObj(_closing_Quantity) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _closing_Quantity.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_closing_Quantity) IsNot Nothing) Then
                    _closing_Quantity = value
                    _items = Nothing
                    OnPropertyChanged("Closing_Quantity")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Checked by CanBeConverted and returned by DisplayUnit. Changing it raises only this
        ''' property's notification, even though DisplayUnit's result can change with it.
        ''' </summary>
        Public Overridable Property ReportingUnit() As String
            Get
                Return _reportingUnit
            End Get
            Set(ByVal value As String)
                If _reportingUnit Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _reportingUnit.Equals(value) OrElse value Is Nothing AndAlso _reportingUnit IsNot Nothing) Then
                    _reportingUnit = value
                    _items = Nothing
                    OnPropertyChanged("ReportingUnit")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored as loaded and never rescaled or used by UnitCost, which derives its own figure
        ''' from Closing_Value and Closing_Quantity.
        ''' </summary>
        Public Overridable Property InvUnitCost() As Decimal
            Get
                Return _invUnitCost
            End Get
            Set(ByVal value As Decimal)
                If CObj(_invUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _invUnitCost.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_invUnitCost) IsNot Nothing) Then
                    _invUnitCost = value
                    _items = Nothing
                    OnPropertyChanged("InvUnitCost")
                End If
            End Set
        End Property

#End Region

    End Class
End Namespace

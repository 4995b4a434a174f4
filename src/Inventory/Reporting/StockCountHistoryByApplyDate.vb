' Holds one row of a stock count history report as an entity with change notification, and adds a
' typed list that fills itself from a data reader. Each instance can be built empty, from explicit
' values, from the current row of an IDataReader, or from an IDictionary keyed by property name.
' Every setter that changes a value resets the cached Items dictionary and then raises
' PropertyChanged, so Items is rebuilt lazily from the fields on its next read. The list reads
' rows one at a time through the reader constructor and can expose itself again as a data reader,
' using the property order from PropertyInformation.
Option Explicit On
Option Strict On

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Inventory.Reporting
    '''<summary>
    ''' StockCountHistoryByApplyDate
    '''</summary>
    <Serializable()> _
    Public Class StockCountHistoryByApplyDate : Inherits EntityBase

#Region "Strongly-Typed Properties"

        ''' <summary>
        ''' Each backing field is hidden from the debugger's variable view, so only the public
        ''' property shows when an instance is inspected.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Int64
        Public Overridable Property ItemID() As Int64
            Get
                Return _itemID
            End Get
            Set(ByVal value As Int64)
                ' For value-type properties CObj boxes both sides, so neither operand is ever
                ' Nothing and the whole test reduces to Not _itemID.Equals(value). Setting 42 when
                ' 42 is already stored raises no event and leaves the cache alone.
                If CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing Then
                    _itemID = value
                    ' PropertyChanged handlers run before _items is cleared, so a handler that
                    ' reads Items during the event may still get the dictionary built from earlier
                    ' values.
                    ' Clearing the cache is what keeps Items in step with the fields. A setter
                    ' without this line would leave Items reporting the old value.
                    _items = Nothing
                    ' The cache reset comes before this call, so a PropertyChanged handler that
                    ' reads Items gets a dictionary rebuilt from the new field values.
                    OnPropertyChanged("ItemID")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _withinPeriod As String
        Public Overridable Property WithinPeriod() As String
            Get
                Return _withinPeriod
            End Get
            Set(ByVal value As String)
                ' AndAlso binds tighter than OrElse, so this is three alternatives: old Nothing
                ' and new set, both set but unequal, or new Nothing and old set. When
                ' _withinPeriod is Nothing the first alternative is true and short-circuits, so
                ' _withinPeriod.Equals is never called on Nothing. String.Equals is ordinal and
                ' case-sensitive, so "Jan" to "JAN" counts as a change, while Nothing to Nothing
                ' does not.
                If _withinPeriod Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _withinPeriod.Equals(value) OrElse _
                   value Is Nothing AndAlso _withinPeriod IsNot Nothing Then
                    _withinPeriod = value
                    ' Drops the cached dictionary so the next read of Items picks up the new
                    ' WithinPeriod.
                    _items = Nothing
                    OnPropertyChanged("WithinPeriod")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
        Public Overridable Property Entity() As String
            Get
                Return _entity
            End Get
            Set(ByVal value As String)
                If _entity Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _entity.Equals(value) OrElse _
                   value Is Nothing AndAlso _entity IsNot Nothing Then
                    _entity = value
                    _items = Nothing
                    OnPropertyChanged("Entity")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeGroup As String
        Public Overridable Property StockTakeGroup() As String
            Get
                Return _stockTakeGroup
            End Get
            Set(ByVal value As String)
                If _stockTakeGroup Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _stockTakeGroup.Equals(value) OrElse _
                   value Is Nothing AndAlso _stockTakeGroup IsNot Nothing Then
                    _stockTakeGroup = value
                    _items = Nothing
                    OnPropertyChanged("StockTakeGroup")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemSubGroup As String
        Public Overridable Property ItemSubGroup() As String
            Get
                Return _itemSubGroup
            End Get
            Set(ByVal value As String)
                If _itemSubGroup Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _itemSubGroup.Equals(value) OrElse _
                   value Is Nothing AndAlso _itemSubGroup IsNot Nothing Then
                    _itemSubGroup = value
                    _items = Nothing
                    OnPropertyChanged("ItemSubGroup")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
        Public Overridable Property ItemCode() As String
            Get
                Return _itemCode
            End Get
            Set(ByVal value As String)
                If _itemCode Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _itemCode.Equals(value) OrElse _
                   value Is Nothing AndAlso _itemCode IsNot Nothing Then
                    _itemCode = value
                    _items = Nothing
                    OnPropertyChanged("ItemCode")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemName As String
        Public Overridable Property ItemName() As String
            Get
                Return _itemName
            End Get
            Set(ByVal value As String)
                If _itemName Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _itemName.Equals(value) OrElse _
                   value Is Nothing AndAlso _itemName IsNot Nothing Then
                    _itemName = value
                    _items = Nothing
                    OnPropertyChanged("ItemName")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnit As String
        Public Overridable Property InventoryUnit() As String
            Get
                Return _inventoryUnit
            End Get
            Set(ByVal value As String)
                If _inventoryUnit Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value) OrElse _
                   value Is Nothing AndAlso _inventoryUnit IsNot Nothing Then
                    _inventoryUnit = value
                    _items = Nothing
                    OnPropertyChanged("InventoryUnit")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportingUnit As String
        Public Overridable Property ReportingUnit() As String
            Get
                Return _reportingUnit
            End Get
            Set(ByVal value As String)
                If _reportingUnit Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _reportingUnit.Equals(value) OrElse _
                   value Is Nothing AndAlso _reportingUnit IsNot Nothing Then
                    _reportingUnit = value
                    _items = Nothing
                    OnPropertyChanged("ReportingUnit")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _applyDate As DateTime
        Public Overridable Property ApplyDate() As DateTime
            Get
                Return _applyDate
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks only, so two dates that differ only in
                ' DateTimeKind count as equal and the stored Kind is kept.
                If CObj(_applyDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _applyDate.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_applyDate) IsNot Nothing Then
                    _applyDate = value
                    _items = Nothing
                    OnPropertyChanged("ApplyDate")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockOnHand1 As Decimal
        Public Overridable Property StockOnHand1() As Decimal
            Get
                Return _stockOnHand1
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value and ignores scale. Setting 1.00 when 1.0
                ' is stored raises no event and keeps the stored 1.0, so the scale of the old
                ' value is what callers see.
                If CObj(_stockOnHand1) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _stockOnHand1.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_stockOnHand1) IsNot Nothing Then
                    _stockOnHand1 = value
                    _items = Nothing
                    OnPropertyChanged("StockOnHand1")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockUnit1 As String
        Public Overridable Property StockUnit1() As String
            Get
                Return _stockUnit1
            End Get
            Set(ByVal value As String)
                If _stockUnit1 Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _stockUnit1.Equals(value) OrElse _
                   value Is Nothing AndAlso _stockUnit1 IsNot Nothing Then
                    _stockUnit1 = value
                    _items = Nothing
                    OnPropertyChanged("StockUnit1")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockOnHand2 As Decimal
        Public Overridable Property StockOnHand2() As Decimal
            Get
                Return _stockOnHand2
            End Get
            Set(ByVal value As Decimal)
                If CObj(_stockOnHand2) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _stockOnHand2.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_stockOnHand2) IsNot Nothing Then
                    _stockOnHand2 = value
                    _items = Nothing
                    OnPropertyChanged("StockOnHand2")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockUnit2 As String
        Public Overridable Property StockUnit2() As String
            Get
                Return _stockUnit2
            End Get
            Set(ByVal value As String)
                If _stockUnit2 Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _stockUnit2.Equals(value) OrElse _
                   value Is Nothing AndAlso _stockUnit2 IsNot Nothing Then
                    _stockUnit2 = value
                    _items = Nothing
                    OnPropertyChanged("StockUnit2")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockOnHand3 As Decimal
        Public Overridable Property StockOnHand3() As Decimal
            Get
                Return _stockOnHand3
            End Get
            Set(ByVal value As Decimal)
                If CObj(_stockOnHand3) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _stockOnHand3.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_stockOnHand3) IsNot Nothing Then
                    _stockOnHand3 = value
                    _items = Nothing
                    OnPropertyChanged("StockOnHand3")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockUnit3 As String
        Public Overridable Property StockUnit3() As String
            Get
                Return _stockUnit3
            End Get
            Set(ByVal value As String)
                If _stockUnit3 Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _stockUnit3.Equals(value) OrElse _
                   value Is Nothing AndAlso _stockUnit3 IsNot Nothing Then
                    _stockUnit3 = value
                    _items = Nothing
                    OnPropertyChanged("StockUnit3")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockOnHand4 As Decimal
        Public Overridable Property StockOnHand4() As Decimal
            Get
                Return _stockOnHand4
            End Get
            Set(ByVal value As Decimal)
                If CObj(_stockOnHand4) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _stockOnHand4.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_stockOnHand4) IsNot Nothing Then
                    _stockOnHand4 = value
                    _items = Nothing
                    OnPropertyChanged("StockOnHand4")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockUnit4 As String
        Public Overridable Property StockUnit4() As String
            Get
                Return _stockUnit4
            End Get
            Set(ByVal value As String)
                If _stockUnit4 Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _stockUnit4.Equals(value) OrElse _
                   value Is Nothing AndAlso _stockUnit4 IsNot Nothing Then
                    _stockUnit4 = value
                    _items = Nothing
                    OnPropertyChanged("StockUnit4")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _closingStock As Decimal
        Public Overridable Property ClosingStock() As Decimal
            Get
                Return _closingStock
            End Get
            Set(ByVal value As Decimal)
                If CObj(_closingStock) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _closingStock.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_closingStock) IsNot Nothing Then
                    _closingStock = value
                    _items = Nothing
                    OnPropertyChanged("ClosingStock")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _closing_Value As Decimal
        Public Overridable Property Closing_Value() As Decimal
            Get
                Return _closing_Value
            End Get
            Set(ByVal value As Decimal)
                If CObj(_closing_Value) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _closing_Value.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_closing_Value) IsNot Nothing Then
                    _closing_Value = value
                    _items = Nothing
                    OnPropertyChanged("Closing_Value")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _closing_Quantity As Decimal
        Public Overridable Property Closing_Quantity() As Decimal
            Get
                Return _closing_Quantity
            End Get
            Set(ByVal value As Decimal)
                If CObj(_closing_Quantity) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _closing_Quantity.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_closing_Quantity) IsNot Nothing Then
                    _closing_Quantity = value
                    _items = Nothing
                    OnPropertyChanged("Closing_Quantity")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _modified As Int32
        Public Overridable Property Modified() As Int32
            Get
                Return _modified
            End Get
            Set(ByVal value As Int32)
                ' Same boxed comparison as the other value types: only a different Int32 value
                ' triggers the cache reset and the event.
                If CObj(_modified) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _modified.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_modified) IsNot Nothing Then
                    _modified = value
                    _items = Nothing
                    OnPropertyChanged("Modified")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invUnitCost As Decimal
        Public Overridable Property InvUnitCost() As Decimal
            Get
                Return _invUnitCost
            End Get
            Set(ByVal value As Decimal)
                If CObj(_invUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _invUnitCost.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_invUnitCost) IsNot Nothing Then
                    _invUnitCost = value
                    _items = Nothing
                    OnPropertyChanged("InvUnitCost")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _baseUnits As String
        Public Overridable Property BaseUnits() As String
            Get
                Return _baseUnits
            End Get
            Set(ByVal value As String)
                If _baseUnits Is Nothing AndAlso value IsNot Nothing OrElse _
                   value IsNot Nothing AndAlso Not _baseUnits.Equals(value) OrElse _
                   value Is Nothing AndAlso _baseUnits IsNot Nothing Then
                    _baseUnits = value
                    _items = Nothing
                    OnPropertyChanged("BaseUnits")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _units As Decimal
        Public Overridable Property Units() As Decimal
            Get
                Return _units
            End Get
            Set(ByVal value As Decimal)
                If CObj(_units) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                   CObj(value) IsNot Nothing AndAlso Not _units.Equals(value) OrElse _
                   CObj(value) Is Nothing AndAlso CObj(_units) IsNot Nothing Then
                    _units = value
                    _items = Nothing
                    OnPropertyChanged("Units")
                End If
            End Set
        End Property

#End Region

#Region "DefaultConstructor"

        ''' <summary>
        ''' Leaves every field at its type default: 0 for the numbers, Nothing for the strings,
        ''' DateTime.MinValue for ApplyDate. These are not the MinValue markers that Empty and the
        ''' reader constructor use, so a default-built instance does not compare field-by-field with
        ''' Empty.
        ''' </summary>
        Public Sub New()

        End Sub

#End Region

#Region "Full Constructor"

        ''' <summary>
        ''' Writes the backing fields directly, so no PropertyChanged fires and _items stays Nothing
        ''' until Items is first read. Many parameters are adjacent Strings or Decimals, so swapping
        ''' two of them compiles without error; callers must keep this exact order.
        ''' </summary>
        Public Sub New(ByVal itemID As Int64, ByVal withinPeriod As String, ByVal entity As String, ByVal stockTakeGroup As String, ByVal itemSubGroup As String, ByVal itemCode As String, ByVal itemName As String, ByVal inventoryUnit As String, ByVal reportingUnit As String, ByVal applyDate As DateTime, ByVal stockOnHand1 As Decimal, ByVal stockUnit1 As String, ByVal stockOnHand2 As Decimal, ByVal stockUnit2 As String, ByVal stockOnHand3 As Decimal, ByVal stockUnit3 As String, ByVal stockOnHand4 As Decimal, ByVal stockUnit4 As String, ByVal closingStock As Decimal, ByVal closing_Value As Decimal, ByVal closing_Quantity As Decimal, ByVal modified As Int32, ByVal invUnitCost As Decimal, ByVal baseUnits As String, ByVal units As Decimal)
            _itemID = itemID
            _withinPeriod = withinPeriod
            _entity = entity
            _stockTakeGroup = stockTakeGroup
            _itemSubGroup = itemSubGroup
            _itemCode = itemCode
            _itemName = itemName
            _inventoryUnit = inventoryUnit
            _reportingUnit = reportingUnit
            _applyDate = applyDate
            _stockOnHand1 = stockOnHand1
            _stockUnit1 = stockUnit1
            _stockOnHand2 = stockOnHand2
            _stockUnit2 = stockUnit2
            _stockOnHand3 = stockOnHand3
            _stockUnit3 = stockUnit3
            _stockOnHand4 = stockOnHand4
            _stockUnit4 = stockUnit4
            _closingStock = closingStock
            _closing_Value = closing_Value
            _closing_Quantity = closing_Quantity
            _modified = modified
            _invUnitCost = invUnitCost
            _baseUnits = baseUnits
            _units = units
        End Sub

#End Region

#Region "Reader Constructor"

        ''' <summary>
        ''' Closes the reader after taking one row, so it suits single-row results only. Inside a
        ''' read loop use the two-argument form with False, as the list does.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads whatever row the reader is already positioned on and never calls Read itself, so
        ''' the caller must advance the reader first. Fields are set directly, so no events fire and
        ''' the Items cache starts empty.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Each call passes a per-type default as its third argument: MinValue for numbers and
            ' Nothing for strings. String columns therefore come back as Nothing here, whereas the
            ' dictionary constructor and Empty use String.Empty.
            _itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", Int64.MinValue)
            _withinPeriod = DataHelper.TryGetValueFromReader(reader, "WithinPeriod", CType(Nothing, String))
            _entity = DataHelper.TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
            _stockTakeGroup = DataHelper.TryGetValueFromReader(reader, "StockTakeGroup", CType(Nothing, String))
            _itemSubGroup = DataHelper.TryGetValueFromReader(reader, "ItemSubGroup", CType(Nothing, String))
            _itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
            _itemName = DataHelper.TryGetValueFromReader(reader, "ItemName", CType(Nothing, String))
            _inventoryUnit = DataHelper.TryGetValueFromReader(reader, "InventoryUnit", CType(Nothing, String))
            _reportingUnit = DataHelper.TryGetValueFromReader(reader, "ReportingUnit", CType(Nothing, String))
            ' ApplyDate uses the MxConstants.DATETIME_NULL marker rather than a MinValue, the same
            ' marker Empty assigns.
            _applyDate = DataHelper.TryGetValueFromReader(reader, "ApplyDate", MxConstants.DATETIME_NULL)
            _stockOnHand1 = DataHelper.TryGetValueFromReader(reader, "StockOnHand1", Decimal.MinValue)
            _stockUnit1 = DataHelper.TryGetValueFromReader(reader, "StockUnit1", CType(Nothing, String))
            _stockOnHand2 = DataHelper.TryGetValueFromReader(reader, "StockOnHand2", Decimal.MinValue)
            _stockUnit2 = DataHelper.TryGetValueFromReader(reader, "StockUnit2", CType(Nothing, String))
            _stockOnHand3 = DataHelper.TryGetValueFromReader(reader, "StockOnHand3", Decimal.MinValue)
            _stockUnit3 = DataHelper.TryGetValueFromReader(reader, "StockUnit3", CType(Nothing, String))
            _stockOnHand4 = DataHelper.TryGetValueFromReader(reader, "StockOnHand4", Decimal.MinValue)
            _stockUnit4 = DataHelper.TryGetValueFromReader(reader, "StockUnit4", CType(Nothing, String))
            _closingStock = DataHelper.TryGetValueFromReader(reader, "ClosingStock", Decimal.MinValue)
            _closing_Value = DataHelper.TryGetValueFromReader(reader, "Closing_Value", Decimal.MinValue)
            _closing_Quantity = DataHelper.TryGetValueFromReader(reader, "Closing_Quantity", Decimal.MinValue)
            _modified = DataHelper.TryGetValueFromReader(reader, "Modified", Int32.MinValue)
            _invUnitCost = DataHelper.TryGetValueFromReader(reader, "InvUnitCost", Decimal.MinValue)
            _baseUnits = DataHelper.TryGetValueFromReader(reader, "BaseUnits", CType(Nothing, String))
            _units = DataHelper.TryGetValueFromReader(reader, "Units", Decimal.MinValue)
            ' Closes only when asked; with False the reader is left open and positioned on the
            ' same row for the caller.
            If closeAfterRead Then reader.Close()
        End Sub

#End Region

#Region "Dictionary Constructor"

        ''' <summary>
        ''' Keys are the same names that Items produces. Missing string entries get String.Empty as
        ''' the default argument here, not Nothing as in the reader constructor, so the two sources
        ''' can differ for the same absent value.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _itemID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", Int64.MinValue)
            _withinPeriod = DataHelper.TryGetValueFromDictionary(dictionary, "WithinPeriod", String.Empty)
            _entity = DataHelper.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
            _stockTakeGroup = DataHelper.TryGetValueFromDictionary(dictionary, "StockTakeGroup", String.Empty)
            _itemSubGroup = DataHelper.TryGetValueFromDictionary(dictionary, "ItemSubGroup", String.Empty)
            _itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
            _itemName = DataHelper.TryGetValueFromDictionary(dictionary, "ItemName", String.Empty)
            _inventoryUnit = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnit", String.Empty)
            _reportingUnit = DataHelper.TryGetValueFromDictionary(dictionary, "ReportingUnit", String.Empty)
            _applyDate = DataHelper.TryGetValueFromDictionary(dictionary, "ApplyDate", MxConstants.DATETIME_NULL)
            _stockOnHand1 = DataHelper.TryGetValueFromDictionary(dictionary, "StockOnHand1", Decimal.MinValue)
            _stockUnit1 = DataHelper.TryGetValueFromDictionary(dictionary, "StockUnit1", String.Empty)
            _stockOnHand2 = DataHelper.TryGetValueFromDictionary(dictionary, "StockOnHand2", Decimal.MinValue)
            _stockUnit2 = DataHelper.TryGetValueFromDictionary(dictionary, "StockUnit2", String.Empty)
            _stockOnHand3 = DataHelper.TryGetValueFromDictionary(dictionary, "StockOnHand3", Decimal.MinValue)
            _stockUnit3 = DataHelper.TryGetValueFromDictionary(dictionary, "StockUnit3", String.Empty)
            _stockOnHand4 = DataHelper.TryGetValueFromDictionary(dictionary, "StockOnHand4", Decimal.MinValue)
            _stockUnit4 = DataHelper.TryGetValueFromDictionary(dictionary, "StockUnit4", String.Empty)
            _closingStock = DataHelper.TryGetValueFromDictionary(dictionary, "ClosingStock", Decimal.MinValue)
            _closing_Value = DataHelper.TryGetValueFromDictionary(dictionary, "Closing_Value", Decimal.MinValue)
            _closing_Quantity = DataHelper.TryGetValueFromDictionary(dictionary, "Closing_Quantity", Decimal.MinValue)
            _modified = DataHelper.TryGetValueFromDictionary(dictionary, "Modified", Int32.MinValue)
            _invUnitCost = DataHelper.TryGetValueFromDictionary(dictionary, "InvUnitCost", Decimal.MinValue)
            _baseUnits = DataHelper.TryGetValueFromDictionary(dictionary, "BaseUnits", String.Empty)
            _units = DataHelper.TryGetValueFromDictionary(dictionary, "Units", Decimal.MinValue)
        End Sub

#End Region

#Region "Property Exposure"

        ''' <summary>
        ''' Lazily built snapshot of all field values. Nothing means it has not been built yet or a
        ''' setter has invalidated it; every setter that changes a value resets it.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' Returns the property values of the current instance in a dictionary form
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built only on the first read after construction or a change. Later reads return
                ' the same instance until a setter resets the field.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' Values are copied in at build time, value types boxed. Keys and their order
                    ' match PropertyInformation, so ordinal consumers of either see the same
                    ' layout.
                    _items.Add("ItemID", _itemID)
                    _items.Add("WithinPeriod", _withinPeriod)
                    _items.Add("Entity", _entity)
                    _items.Add("StockTakeGroup", _stockTakeGroup)
                    _items.Add("ItemSubGroup", _itemSubGroup)
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("ItemName", _itemName)
                    _items.Add("InventoryUnit", _inventoryUnit)
                    _items.Add("ReportingUnit", _reportingUnit)
                    _items.Add("ApplyDate", _applyDate)
                    _items.Add("StockOnHand1", _stockOnHand1)
                    _items.Add("StockUnit1", _stockUnit1)
                    _items.Add("StockOnHand2", _stockOnHand2)
                    _items.Add("StockUnit2", _stockUnit2)
                    _items.Add("StockOnHand3", _stockOnHand3)
                    _items.Add("StockUnit3", _stockUnit3)
                    _items.Add("StockOnHand4", _stockOnHand4)
                    _items.Add("StockUnit4", _stockUnit4)
                    _items.Add("ClosingStock", _closingStock)
                    _items.Add("Closing_Value", _closing_Value)
                    _items.Add("Closing_Quantity", _closing_Quantity)
                    _items.Add("Modified", _modified)
                    _items.Add("InvUnitCost", _invUnitCost)
                    _items.Add("BaseUnits", _baseUnits)
                    _items.Add("Units", _units)
                End If
                ' Returns the cached instance itself. Adding, removing or overwriting entries
                ' changes what later reads of Items return, but never writes back to the fields or
                ' raises PropertyChanged.
                Return _items
            End Get
        End Property

#End Region

#Region "Static Factories"

        ''' <summary>
        ''' One instance shared by the whole type. Anything that sets a property on Empty changes it
        ''' for every later caller.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As StockCountHistoryByApplyDate
        Public Shared ReadOnly Property Empty() As StockCountHistoryByApplyDate
            Get
                ' Created on first access, then reused for the life of the process.
                If _empty Is Nothing Then
                    Dim emptyInstance As New StockCountHistoryByApplyDate()
                    With emptyInstance
                        ' Assigned through the setters, so each change clears the fresh instance's
                        ' cache. No handlers can be attached yet, so the events have no listeners.
                        ' Every field gets a marker value: MinValue for numbers, String.Empty for
                        ' strings, DATETIME_NULL for ApplyDate.
                        .ItemID = Int64.MinValue
                        .WithinPeriod = String.Empty
                        .Entity = String.Empty
                        .StockTakeGroup = String.Empty
                        .ItemSubGroup = String.Empty
                        .ItemCode = String.Empty
                        .ItemName = String.Empty
                        .InventoryUnit = String.Empty
                        .ReportingUnit = String.Empty
                        .ApplyDate = MxConstants.DATETIME_NULL
                        .StockOnHand1 = Decimal.MinValue
                        .StockUnit1 = String.Empty
                        .StockOnHand2 = Decimal.MinValue
                        .StockUnit2 = String.Empty
                        .StockOnHand3 = Decimal.MinValue
                        .StockUnit3 = String.Empty
                        .StockOnHand4 = Decimal.MinValue
                        .StockUnit4 = String.Empty
                        .ClosingStock = Decimal.MinValue
                        .Closing_Value = Decimal.MinValue
                        .Closing_Quantity = Decimal.MinValue
                        .Modified = Int32.MinValue
                        .InvUnitCost = Decimal.MinValue
                        .BaseUnits = String.Empty
                        .Units = Decimal.MinValue
                    End With
                    ' Published only after all values are set, so a caller in the same thread
                    ' never sees a half-filled Empty.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property


#End Region

#Region "Property Information"

        ''' <summary>
        ''' Builds a new collection by reflection on every call, in the same order as Items.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim coll As New PropertyInfoCollection()
            Dim ty As Type = GetType(StockCountHistoryByApplyDate)
            ' Type.GetProperty returns Nothing when no public property has that name, so renaming
            ' a property without updating its string here adds a Nothing entry rather than
            ' failing.
            coll.Add(ty.GetProperty("ItemID"))
            coll.Add(ty.GetProperty("WithinPeriod"))
            coll.Add(ty.GetProperty("Entity"))
            coll.Add(ty.GetProperty("StockTakeGroup"))
            coll.Add(ty.GetProperty("ItemSubGroup"))
            coll.Add(ty.GetProperty("ItemCode"))
            coll.Add(ty.GetProperty("ItemName"))
            coll.Add(ty.GetProperty("InventoryUnit"))
            coll.Add(ty.GetProperty("ReportingUnit"))
            coll.Add(ty.GetProperty("ApplyDate"))
            coll.Add(ty.GetProperty("StockOnHand1"))
            coll.Add(ty.GetProperty("StockUnit1"))
            coll.Add(ty.GetProperty("StockOnHand2"))
            coll.Add(ty.GetProperty("StockUnit2"))
            coll.Add(ty.GetProperty("StockOnHand3"))
            coll.Add(ty.GetProperty("StockUnit3"))
            coll.Add(ty.GetProperty("StockOnHand4"))
            coll.Add(ty.GetProperty("StockUnit4"))
            coll.Add(ty.GetProperty("ClosingStock"))
            coll.Add(ty.GetProperty("Closing_Value"))
            coll.Add(ty.GetProperty("Closing_Quantity"))
            coll.Add(ty.GetProperty("Modified"))
            coll.Add(ty.GetProperty("InvUnitCost"))
            coll.Add(ty.GetProperty("BaseUnits"))
            coll.Add(ty.GetProperty("Units"))

            Return coll
        End Function

        ''' <summary>
        ''' Returns the same list and order as PropertyInformation; CreateReader relies on this to
        ''' lay out its columns.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region
    End Class

    '''<summary>
    ''' StockCountHistoryByApplyDate
    '''</summary>
    <Serializable()> _
    Public Class StockCountHistoryByApplyDateList : Inherits List(Of StockCountHistoryByApplyDate)

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Copies the given entities into the new list. The entities themselves are shared, not
        ''' cloned.
        ''' </summary>
        Public Sub New(ByVal collection As IEnumerable(Of StockCountHistoryByApplyDate))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Produces one entity per row. An empty result set gives an empty list and no error.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read()
                    ' False keeps each row constructor from closing the reader, which would end
                    ' the loop after the first row.
                    MyBase.Add(New StockCountHistoryByApplyDate(reader, False))
                End While
            Finally
                ' Runs even when a row fails to load, so the reader is still closed on error when
                ' closeAfterRead is True. Already-closed readers are skipped, and with False the
                ' reader is always left open for the caller.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

#End Region

#Region "Converters"

        ''' <summary>
        ''' ToArray takes a snapshot, so adding to or removing from this list later does not change
        ''' the returned list. The entity objects are the same references in both.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

#End Region

#Region "DataReader Creation"

        Public Function CreateReader() As MxBusinessObjectDataReader(Of StockCountHistoryByApplyDate)
            ' Passes the list itself plus the reader property layout, so the columns follow
            ' PropertyInformation order.
            Return New MxBusinessObjectDataReader(Of StockCountHistoryByApplyDate)(Me, StockCountHistoryByApplyDate.ReaderPropertyInformation())
        End Function

#End Region

    End Class

End Namespace

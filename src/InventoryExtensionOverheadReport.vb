' Holds one row of an inventory extension report: an item's grouping, codes, units, unit cost,
' closing count and sort order, plus an extension value derived as cost times count. Instances
' come from explicit values, the current row of an IDataReader, a dictionary, or a copy of another
' instance, and each source applies its own defaults for absent fields. The UOMConvertibleBase
' base class drives unit conversion, while this class decides which unit is displayed, whether
' conversion is possible, and which two stored values (count and cost) are rewritten in each
' direction. Each property setter acts only when the value really changes: it clears the cached
' Items dictionary and calls OnPropertyChanged, so Items is rebuilt from current fields on its
' next read.
Option Explicit On
Option Infer On
Option Strict On

Imports System
Imports System.Collections.Generic
Imports System.Data

Imports Brinofen.Common.Data.DataHelper

Imports RENVATEC.Utilities.MxConstants

<Serializable()> _
Public Class InventoryExtensionOverheadReport
    Inherits UOMConvertibleBase

    ''' <summary>
    ''' Returns the stored count as it currently stands, so after ConvertValuesToDisplayUnits it is
    ''' in the display unit, not the inventory unit.
    ''' </summary>
    Public ReadOnly Property ClosingCount As Double
        Get
            Return ClosingCountByInventoryUnit
        End Get
    End Property

    Public ReadOnly Property UnitCost As Double
        Get
            ' Converts the Decimal cost to Double so it can be combined with the Double count, as
            ' Extension does.
            Return Convert.ToDouble(InventoryUnitCost)
        End Get
    End Property

    Public ReadOnly Property Extension As Decimal
        Get
            ' Multiplies in Double and converts back with CDec; for example a cost of 2.50 and a
            ' count of 4 gives 10.0 and then 10D. A product outside the Decimal range makes CDec
            ' throw OverflowException, as with the Double.MinValue and Decimal.MinValue defaults
            ' used for absent fields.
            Return CDec(Convert.ToDouble(InventoryUnitCost) * ClosingCountByInventoryUnit)
        End Get
    End Property

    Public Overrides ReadOnly Property BaseUnit As String
        Get
            ' Conversions in the base class start from the inventory unit, so the stored values
            ' are in this unit whenever no display conversion is applied.
            Return Me.InventoryUnit
        End Get
    End Property

    Public Overrides Function CanBeConverted() As Boolean
        ' Conversion needs both the inventory unit and the chosen target unit to be non-empty. For
        ' example, UnitsToDisplay = ReportingUnit with InventoryUnit "EA" and ReportingUnit ""
        ' gives False. Any other UnitsToDisplay value falls through to False.
        Select Case Me.UnitsToDisplay
            Case UOMUnit.ReportingUnit
                Return Not String.IsNullOrEmpty(Me.InventoryUnit) AndAlso Not String.IsNullOrEmpty(Me.ReportingUnit)
            Case UOMUnit.StockTakeUnit1
                Return Not String.IsNullOrEmpty(Me.InventoryUnit) AndAlso Not String.IsNullOrEmpty(Me.StocktakeUnit1)
            Case Else
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Mirrors ConvertValuesToDisplayUnits, so a round trip gives back the inventory-unit values.
    ''' </summary>
    Protected Overrides Sub ConvertValuesToBaseUnits()
        ' Each assignment goes through the property setter, so a value that changes also clears
        ' the Items cache and raises a change notification for that property.
        Me.ClosingCountByInventoryUnit = Me.ConvertQuantityToBaseUnits(Me.ClosingCountByInventoryUnit)
        Me.InventoryUnitCost = Me.ConvertCostToBaseUnits(Me.InventoryUnitCost)
    End Sub

    Protected Overrides Sub ConvertValuesToDisplayUnits()
        ' Converts whatever the fields hold right now, so a second call without
        ' ConvertValuesToBaseUnits in between converts values that are already converted. The
        ' count and the cost are rewritten in place, which also changes what ClosingCount,
        ' UnitCost and Extension return.
        Me.ClosingCountByInventoryUnit = Me.ConvertQuantityToDisplayUnits(Me.ClosingCountByInventoryUnit)
        Me.InventoryUnitCost = Me.ConvertCostToDisplayUnits(Me.InventoryUnitCost)
    End Sub

    Public Overrides ReadOnly Property DisplayUnit As String
        Get
            ' The same unit checks as CanBeConverted apply here, so the displayed unit names a
            ' unit the values can actually be converted to.
            If Me.CanBeConverted Then
                Select Case Me.UnitsToDisplay
                    Case UOMUnit.ReportingUnit
                        Return Me.ReportingUnit
                    Case UOMUnit.StockTakeUnit1
                        Return Me.StocktakeUnit1
                    Case Else
                End Select
            End If
            ' Fallback when conversion is not possible or UnitsToDisplay is neither handled case.
            ' For example, an empty StocktakeUnit1 with StockTakeUnit1 selected shows the
            ' inventory unit.
            Return Me.InventoryUnit
        End Get
    End Property

    ''' <summary>
    ''' Leaves every field at its type default (strings Nothing, numbers zero); Empty starts from
    ''' this constructor and then sets its values.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal entity As String, ByVal applyDate As Date, ByVal itemGroup As String, ByVal itemSubGroup As String, ByVal itemCode As String, ByVal description As String, ByVal inventoryUnit As String, ByVal reportingUnit As String, ByVal conversionRateInvToReportUnit As Double, ByVal inventoryUnitCost As Decimal, ByVal closingCountByInventoryUnit As Double, ByVal vendorDescription As String, ByVal stocktakeUnit1 As String, ByVal sortOrder As Integer)
        ' Fields are written directly, bypassing the setters, so no change notifications are
        ' raised during construction.
        _entity = entity
        _applyDate = applyDate
        _itemGroup = itemGroup
        _itemSubGroup = itemSubGroup
        _itemCode = itemCode
        _description = description
        _inventoryUnit = inventoryUnit
        _reportingUnit = reportingUnit
        _conversionRateInvToReportUnit = conversionRateInvToReportUnit
        _inventoryUnitCost = inventoryUnitCost
        _closingCountByInventoryUnit = closingCountByInventoryUnit
        _vendorDescription = vendorDescription
        _stocktakeUnit1 = stocktakeUnit1
        _sortOrder = sortOrder
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Passes True, so the reader is closed once this single row has been read and the caller
        ' cannot read further rows from it.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Reads only the reader's current row and never calls Read, so the caller must already
        ' have positioned it. String fields default to Nothing here, unlike the dictionary
        ' constructor, which uses String.Empty; numeric fields default to their type's MinValue.
        _entity = TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
        _applyDate = TryGetValueFromReader(reader, "ApplyDate", DATE_NULL)
        _itemGroup = TryGetValueFromReader(reader, "ItemGroup", CType(Nothing, String))
        _itemSubGroup = TryGetValueFromReader(reader, "ItemSubGroup", CType(Nothing, String))
        _itemCode = TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        _description = TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        _inventoryUnit = TryGetValueFromReader(reader, "InventoryUnit", CType(Nothing, String))
        _reportingUnit = TryGetValueFromReader(reader, "ReportingUnit", CType(Nothing, String))
        _conversionRateInvToReportUnit = TryGetValueFromReader(reader, "ConversionRateInvToReportUnit", Double.MinValue)
        _inventoryUnitCost = TryGetValueFromReader(reader, "InventoryUnitCost", Decimal.MinValue)
        _closingCountByInventoryUnit = TryGetValueFromReader(reader, "ClosingCountByInventoryUnit", Double.MinValue)
        _vendorDescription = TryGetValueFromReader(reader, "VendorDescription", CType(Nothing, String))
        _stocktakeUnit1 = TryGetValueFromReader(reader, "StocktakeUnit1", CType(Nothing, String))
        _sortOrder = TryGetValueFromReader(reader, "SortOrder", Integer.MinValue)
        ' Closing comes last because every field above must be read from the open reader first.
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' Keys match the property names. Strings default to String.Empty and numbers to MinValue,
        ' the same defaults that Empty uses.
        _entity = TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
        _applyDate = TryGetValueFromDictionary(dictionary, "ApplyDate", DATE_NULL)
        _itemGroup = TryGetValueFromDictionary(dictionary, "ItemGroup", String.Empty)
        _itemSubGroup = TryGetValueFromDictionary(dictionary, "ItemSubGroup", String.Empty)
        _itemCode = TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _description = TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _inventoryUnit = TryGetValueFromDictionary(dictionary, "InventoryUnit", String.Empty)
        _reportingUnit = TryGetValueFromDictionary(dictionary, "ReportingUnit", String.Empty)
        _conversionRateInvToReportUnit = TryGetValueFromDictionary(dictionary, "ConversionRateInvToReportUnit", Double.MinValue)
        _inventoryUnitCost = TryGetValueFromDictionary(dictionary, "InventoryUnitCost", Decimal.MinValue)
        _closingCountByInventoryUnit = TryGetValueFromDictionary(dictionary, "ClosingCountByInventoryUnit", Double.MinValue)
        _vendorDescription = TryGetValueFromDictionary(dictionary, "VendorDescription", String.Empty)
        _stocktakeUnit1 = TryGetValueFromDictionary(dictionary, "StocktakeUnit1", String.Empty)
        _sortOrder = TryGetValueFromDictionary(dictionary, "SortOrder", Integer.MinValue)
    End Sub

    Public Sub New(ByVal source As InventoryExtensionOverheadReport)
        ' Copies through the setters, so each value that differs from this new instance's default
        ' raises a change notification. Only these fourteen properties are copied; UnitsToDisplay
        ' and any other base-class state are not taken from source, and a Nothing source throws
        ' NullReferenceException.
        Me.Entity = source.Entity
        Me.ApplyDate = source.ApplyDate
        Me.ItemGroup = source.ItemGroup
        Me.ItemSubGroup = source.ItemSubGroup
        Me.ItemCode = source.ItemCode
        Me.Description = source.Description
        Me.InventoryUnit = source.InventoryUnit
        Me.ReportingUnit = source.ReportingUnit
        Me.ConversionRateInvToReportUnit = source.ConversionRateInvToReportUnit
        Me.InventoryUnitCost = source.InventoryUnitCost
        Me.ClosingCountByInventoryUnit = source.ClosingCountByInventoryUnit
        Me.VendorDescription = source.VendorDescription
        Me.StocktakeUnit1 = source.StocktakeUnit1
        Me.SortOrder = source.SortOrder
    End Sub

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once and cached; any setter that changes a value sets _items to Nothing, so
            ' the next read rebuilds it. Value-type fields are boxed when it is built, so the
            ' dictionary is a snapshot, and edits a caller makes to the returned instance do not
            ' reach the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("Entity", _entity)
                _items.Add("ApplyDate", _applyDate)
                _items.Add("ItemGroup", _itemGroup)
                _items.Add("ItemSubGroup", _itemSubGroup)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("InventoryUnit", _inventoryUnit)
                _items.Add("ReportingUnit", _reportingUnit)
                _items.Add("ConversionRateInvToReportUnit", _conversionRateInvToReportUnit)
                _items.Add("InventoryUnitCost", _inventoryUnitCost)
                _items.Add("ClosingCountByInventoryUnit", _closingCountByInventoryUnit)
                _items.Add("VendorDescription", _vendorDescription)
                _items.Add("StocktakeUnit1", _stocktakeUnit1)
                _items.Add("SortOrder", _sortOrder)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Nothing until Items is first read and again after any property change; constructors leave it
    ''' Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As InventoryExtensionOverheadReport
    Public Shared ReadOnly Property Empty() As InventoryExtensionOverheadReport
        Get
            ' Created on first access and then returned on every later call, so a change made
            ' through its public setters is seen by every later caller of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New InventoryExtensionOverheadReport()
                With emptyInstance
                    ' Uses the same defaults as the dictionary constructor: empty strings,
                    ' DATE_NULL for the date and MinValue for each number.
                    .Entity = String.Empty
                    .ApplyDate = DATE_NULL
                    .ItemGroup = String.Empty
                    .ItemSubGroup = String.Empty
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .InventoryUnit = String.Empty
                    .ReportingUnit = String.Empty
                    .ConversionRateInvToReportUnit = Double.MinValue
                    .InventoryUnitCost = Decimal.MinValue
                    .ClosingCountByInventoryUnit = Double.MinValue
                    .VendorDescription = String.Empty
                    .StocktakeUnit1 = String.Empty
                    .SortOrder = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Builds a new collection on every call, listing the stored properties in the same order
        ' as Items. GetProperty returns Nothing for a name that doesn't match, so renaming a
        ' property means updating its string here. The derived ClosingCount, UnitCost and
        ' Extension are not listed.
        Dim collection As New RENVATEC.Utilities.PropertyInfoCollection
        Dim modelType As Type = GetType(InventoryExtensionOverheadReport)
        collection.Add(modelType.GetProperty("Entity"))
        collection.Add(modelType.GetProperty("ApplyDate"))
        collection.Add(modelType.GetProperty("ItemGroup"))
        collection.Add(modelType.GetProperty("ItemSubGroup"))
        collection.Add(modelType.GetProperty("ItemCode"))
        collection.Add(modelType.GetProperty("Description"))
        collection.Add(modelType.GetProperty("InventoryUnit"))
        collection.Add(modelType.GetProperty("ReportingUnit"))
        collection.Add(modelType.GetProperty("ConversionRateInvToReportUnit"))
        collection.Add(modelType.GetProperty("InventoryUnitCost"))
        collection.Add(modelType.GetProperty("ClosingCountByInventoryUnit"))
        collection.Add(modelType.GetProperty("VendorDescription"))
        collection.Add(modelType.GetProperty("StocktakeUnit1"))
        collection.Add(modelType.GetProperty("SortOrder"))
        Return collection
    End Function

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Returns the same list as PropertyInformation, so reader mapping and general property
        ' information stay in step.
        Return PropertyInformation()
    End Function

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' Treats three cases as a change: from Nothing to a value, to a different non-Nothing
            ' value, and from a value to Nothing. String.Equals is ordinal and case-sensitive, so
            ' "A" to "a" counts as a change, while two Nothing values or equal strings do nothing.
            If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing)) Then
                _entity = value
                _items = Nothing 'Reset cached dictionary
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _applyDate As Date
    Public Overridable Property ApplyDate() As Date
        Get
            Return _applyDate
        End Get
        Set(ByVal value As Date)
            ' A boxed Date is never Nothing, so only the Not _applyDate.Equals(value) test can be
            ' true; the date counts as changed only when its ticks differ.
            If (CObj(_applyDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _applyDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_applyDate) IsNot Nothing)) Then
                _applyDate = value
                _items = Nothing 'Reset cached dictionary
                OnPropertyChanged("ApplyDate")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemGroup As String
    Public Overridable Property ItemGroup() As String
        Get
            Return _itemGroup
        End Get
        Set(ByVal value As String)
            ' Same change rule as Entity, so assigning an equal group leaves the Items cache in
            ' place and raises no notification.
            If (_itemGroup Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _itemGroup.Equals(value)) OrElse (value Is Nothing AndAlso _itemGroup IsNot Nothing)) Then
                _itemGroup = value
                _items = Nothing 'Reset cached dictionary
                OnPropertyChanged("ItemGroup")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemSubGroup As String
    Public Overridable Property ItemSubGroup() As String
        Get
            Return _itemSubGroup
        End Get
        Set(ByVal value As String)
            ' Same change rule as Entity; only a real change clears the cache and notifies.
            If (_itemSubGroup Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _itemSubGroup.Equals(value)) OrElse (value Is Nothing AndAlso _itemSubGroup IsNot Nothing)) Then
                _itemSubGroup = value
                _items = Nothing 'Reset cached dictionary
                OnPropertyChanged("ItemSubGroup")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' Same change rule as Entity; codes that differ only in case count as different.
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing)) Then
                _itemCode = value
                _items = Nothing 'Reset cached dictionary
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' Same change rule as Entity; only a real change clears the cache and notifies.
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing)) Then
                _description = value
                _items = Nothing 'Reset cached dictionary
                OnPropertyChanged("Description")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryUnit As String
    Public Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal value As String)
            ' This unit also feeds BaseUnit, DisplayUnit and CanBeConverted, but only an
            ' "InventoryUnit" notification is raised, not one for DisplayUnit.
            If (_inventoryUnit Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value)) OrElse (value Is Nothing AndAlso _inventoryUnit IsNot Nothing)) Then
                _inventoryUnit = value
                _items = Nothing 'Reset cached dictionary
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportingUnit As String
    Public Overridable Property ReportingUnit() As String
        Get
            Return _reportingUnit
        End Get
        Set(ByVal value As String)
            ' A change here can change DisplayUnit and CanBeConverted when UnitsToDisplay is
            ' ReportingUnit, yet only "ReportingUnit" is notified.
            If (_reportingUnit Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _reportingUnit.Equals(value)) OrElse (value Is Nothing AndAlso _reportingUnit IsNot Nothing)) Then
                _reportingUnit = value
                _items = Nothing 'Reset cached dictionary
                OnPropertyChanged("ReportingUnit")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _conversionRateInvToReportUnit As Double
    Public Overridable Property ConversionRateInvToReportUnit() As Double
        Get
            Return _conversionRateInvToReportUnit
        End Get
        Set(ByVal value As Double)
            ' Boxing makes the Nothing tests always false, so only Double.Equals decides;
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice notifies only once.
            If (CObj(_conversionRateInvToReportUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _conversionRateInvToReportUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_conversionRateInvToReportUnit) IsNot Nothing)) Then
                _conversionRateInvToReportUnit = value
                _items = Nothing 'Reset cached dictionary
                OnPropertyChanged("ConversionRateInvToReportUnit")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryUnitCost As Decimal
    Public Overridable Property InventoryUnitCost() As Decimal
        Get
            Return _inventoryUnitCost
        End Get
        Set(ByVal value As Decimal)
            ' Only Decimal.Equals decides, and it ignores scale, so changing 1.0 to 1.00 is not
            ' treated as a change and raises no notification.
            If (CObj(_inventoryUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _inventoryUnitCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_inventoryUnitCost) IsNot Nothing)) Then
                _inventoryUnitCost = value
                _items = Nothing 'Reset cached dictionary
                OnPropertyChanged("InventoryUnitCost")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _closingCountByInventoryUnit As Double
    Public Overridable Property ClosingCountByInventoryUnit() As Double
        Get
            Return _closingCountByInventoryUnit
        End Get
        Set(ByVal value As Double)
            ' The conversion methods assign through this setter, so a conversion that changes the
            ' count raises this notification; Extension and ClosingCount change with it without
            ' notifications of their own.
            If (CObj(_closingCountByInventoryUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _closingCountByInventoryUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_closingCountByInventoryUnit) IsNot Nothing)) Then
                _closingCountByInventoryUnit = value
                _items = Nothing 'Reset cached dictionary
                OnPropertyChanged("ClosingCountByInventoryUnit")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorDescription As String
    Public Overridable Property VendorDescription() As String
        Get
            Return _vendorDescription
        End Get
        Set(ByVal value As String)
            ' Same change rule as Entity; only a real change clears the cache and notifies.
            If (_vendorDescription Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _vendorDescription.Equals(value)) OrElse (value Is Nothing AndAlso _vendorDescription IsNot Nothing)) Then
                _vendorDescription = value
                _items = Nothing 'Reset cached dictionary
                OnPropertyChanged("VendorDescription")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stocktakeUnit1 As String
    Public Overridable Property StocktakeUnit1() As String
        Get
            Return _stocktakeUnit1
        End Get
        Set(ByVal value As String)
            ' A change here can change DisplayUnit and CanBeConverted when UnitsToDisplay is
            ' StockTakeUnit1, yet only "StocktakeUnit1" is notified.
            If (_stocktakeUnit1 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _stocktakeUnit1.Equals(value)) OrElse (value Is Nothing AndAlso _stocktakeUnit1 IsNot Nothing)) Then
                _stocktakeUnit1 = value
                _items = Nothing 'Reset cached dictionary
                OnPropertyChanged("StocktakeUnit1")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sortOrder As Integer
    Public Overridable Property SortOrder() As Integer
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Integer)
            ' As with the other value types, the Nothing tests never hold after boxing, so only
            ' Integer.Equals decides whether to clear the cache and notify.
            If (CObj(_sortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _sortOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sortOrder) IsNot Nothing)) Then
                _sortOrder = value
                _items = Nothing 'Reset cached dictionary
                OnPropertyChanged("SortOrder")
            End If
        End Set
    End Property

End Class

' Holds one item's stock movement for one entity over a reporting period: opening, purchases,
' transfers in and out, closing, used, sold and waste, plus variance, missing and waste percentage
' worked out from them. An instance is filled from the current row of an IDataReader, from an
' IDictionary keyed by the same column names, or from explicit values. InventoryUsageList reads
' every row of a reader into instances and controls when that reader is closed. Each property
' setter writes only on a real change, clears the cached Items snapshot and then raises a change
' notification, so Items is rebuilt lazily from the latest field values. PropertyInformation fixes
' the fifteen exposed properties and their order, which CreateReader passes on when the list is
' presented as a data reader.
#Region " Imports "

Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Reflection
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Strings
Imports Brinofen.Common.Configuration
Imports Brinofen.Common.Exceptions
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Business.DB
Imports Brinofen.BusinessObjects.Security
Imports Brinofen.BusinessObjects.Enums
Imports Brinofen.BusinessObjects.Navision
Imports Brinofen.BusinessObjects.Authorisations
Imports Brinofen.BusinessObjects.Clients
Imports Brinofen.BusinessObjects.Entities
Imports Brinofen.BusinessObjects.System
Imports Brinofen.BusinessObjects.Management
Imports Brinofen.BusinessObjects.Suppliers
Imports Brinofen.BusinessObjects.Inventory
Imports Brinofen.BusinessObjects.Ordering
Imports Brinofen.BusinessObjects.Stocktakes
Imports Brinofen.BusinessObjects.Users

#End Region

Namespace Inventory.Reporting

#Region "Inventory Usage"
    ''' <summary>
    ''' Serializable so instances can be copied whole; Items carries XmlIgnore, so XML serialization
    ''' writes only the settable properties and not the cached name-to-value snapshot.
    ''' </summary>
    <Serializable()> _
    Public Class InventoryUsage
        Inherits EntityBase



#Region " Constructors "

        ''' <summary>
        ''' Leaves strings as Nothing and numbers as 0; Empty builds on this constructor, and
        ''' XmlSerializer needs a public parameterless one to recreate instances.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Writes the backing fields directly rather than going through the setters, so no change
        ''' notification is raised and _items stays Nothing until Items is first read.
        ''' </summary>
        Public Sub New( _
                       ByVal entityID As Int64, _
                       ByVal entity As String, _
                       ByVal itemID As Int64, _
                       ByVal itemCode As String, _
                       ByVal inventoryUnit As String, _
                       ByVal description As String, _
                       ByVal stocktakeGroup As String, _
                       ByVal openingStock As Double, _
                       ByVal purchase As Double, _
                       ByVal transferIn As Double, _
                       ByVal transferOut As Double, _
                       ByVal closingStock As Double, _
                       ByVal used As Double, _
                       ByVal sold As Double, _
                       ByVal waste As Double _
                   )
            _entityID = entityID
            _entity = entity
            _itemID = itemID
            _itemCode = itemCode
            _inventoryUnit = inventoryUnit
            _description = description
            _stocktakeGroup = stocktakeGroup
            _openingStock = openingStock
            _purchase = purchase
            _transferIn = transferIn
            _transferOut = transferOut
            _closingStock = closingStock
            _used = used
            _sold = sold
            _waste = waste

        End Sub

        ''' <summary>
        ''' Closes the reader once the row is read, so use this overload only when the reader holds
        ''' a single row; a multi-row reader belongs to InventoryUsageList, which asks for the
        ''' reader to stay open.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub
        ''' <summary>
        ''' Reads the reader's current row, so the caller must already have called Read and got
        ''' True. The third argument of each lookup is the fallback, so a string column falls back
        ''' to Nothing and a numeric column to 0.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", CType(0, Int64))
            _entity = DataHelper.TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
            _itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", CType(0, Int64))
            _itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
            _inventoryUnit = DataHelper.TryGetValueFromReader(reader, "InventoryUnit", CType(Nothing, String))
            _description = DataHelper.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
            _stocktakeGroup = DataHelper.TryGetValueFromReader(reader, "StocktakeGroup", CType(Nothing, String))
            _openingStock = DataHelper.TryGetValueFromReader(reader, "OpeningStock", CType(0, Double))
            _purchase = DataHelper.TryGetValueFromReader(reader, "Purchase", CType(0, Double))
            _transferIn = DataHelper.TryGetValueFromReader(reader, "TransferIn", CType(0, Double))
            _transferOut = DataHelper.TryGetValueFromReader(reader, "TransferOut", CType(0, Double))
            _closingStock = DataHelper.TryGetValueFromReader(reader, "ClosingStock", CType(0, Double))
            _used = DataHelper.TryGetValueFromReader(reader, "Used", CType(0, Double))
            _sold = DataHelper.TryGetValueFromReader(reader, "Sold", CType(0, Double))
            _waste = DataHelper.TryGetValueFromReader(reader, "Waste", CType(0, Double))
            ' InventoryUsageList passes False here, because closing after its first row would end
            ' its Read loop after one item.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Uses the same keys as the reader constructor, but string fallbacks are String.Empty, not
        ''' Nothing. A dictionary-built instance therefore never holds Nothing for a missing key,
        ''' while a reader-built one can. Passing another instance's Items here copies all fifteen
        ''' values.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)

            _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", CType(0, Int64))
            _entity = DataHelper.TryGetValueFromDictionary(dictionary, "Entity", [String].Empty)
            _itemID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", CType(0, Int64))
            _itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", [String].Empty)
            _inventoryUnit = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnit", [String].Empty)
            _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", [String].Empty)
            _stocktakeGroup = DataHelper.TryGetValueFromDictionary(dictionary, "StocktakeGroup", [String].Empty)
            _openingStock = DataHelper.TryGetValueFromDictionary(dictionary, "OpeningStock", CType(0, Double))
            _purchase = DataHelper.TryGetValueFromDictionary(dictionary, "Purchase", CType(0, Double))
            _transferIn = DataHelper.TryGetValueFromDictionary(dictionary, "TransferIn", CType(0, Double))
            _transferOut = DataHelper.TryGetValueFromDictionary(dictionary, "TransferOut", CType(0, Double))
            _closingStock = DataHelper.TryGetValueFromDictionary(dictionary, "ClosingStock", CType(0, Double))
            _used = DataHelper.TryGetValueFromDictionary(dictionary, "Used", CType(0, Double))
            _sold = DataHelper.TryGetValueFromDictionary(dictionary, "Sold", CType(0, Double))
            _waste = DataHelper.TryGetValueFromDictionary(dictionary, "Waste", CType(0, Double))

        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Backing fields are hidden from the debugger so only the public properties appear when an
        ''' instance is inspected.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entity As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _inventoryUnit As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _description As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _stocktakeGroup As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _openingStock As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _purchase As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transferIn As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transferOut As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _closingStock As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _used As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sold As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _waste As Double

        ''' <summary>
        ''' Cache behind Empty, shared by all callers. Empty hands back this same instance every
        ''' time, so a caller that changes its properties changes them for every later caller.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As InventoryUsage

        ''' <summary>
        ''' Snapshot built by Items. Every setter resets it to Nothing, so the next read of Items
        ''' rebuilds it from the current fields.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#Region " Functions "

#End Region

#Region " Calculated Properties "
        ''' <summary>
        ''' Used minus Sold, leaving waste out. For example, Used 12 and Sold 10 give 2. A negative
        ''' result means more was sold than used.
        ''' </summary>
        Public ReadOnly Property Variance() As Double
            Get
                Return (Used - Sold)
            End Get
        End Property

        ''' <summary>
        ''' Also subtracts recorded waste. For example, Used 12, Sold 10 and Waste 1.5 give 0.5. The
        ''' result goes negative when Sold plus Waste exceeds Used.
        ''' </summary>
        Public ReadOnly Property Missing() As Double
            Get
                Return (Used - Sold - Waste)
            End Get
        End Property

        ''' <summary>
        ''' Divides the gap between Used and Sold by Sold, not the Waste field, so it equals
        ''' Variance / Sold * 100. For example, Used 12 and Sold 10 give (2 / 10) * 100 = 20.
        ''' </summary>
        Public ReadOnly Property WastePercentage() As Double
            Get
                ' When Sold is zero or negative the result is 0. Double division by zero would not
                ' throw but would give Infinity or NaN, and this guard keeps those out of the
                ' report.
                If Sold > 0 Then
                    Return (((Used - Sold) / Sold) * 100)
                Else
                    Return 0
                End If
            End Get
        End Property

#End Region

#Region " EntityBase Implementation "

        ''' <summary>
        ''' Int64 is a value type, so boxing it with CObj never yields Nothing. The guard therefore
        ''' comes down to a plain inequality test. Assigning the current value does nothing: no
        ''' event fires and the cached Items survive. Assigning Nothing stores 0.
        ''' </summary>
        Public Overridable Property EntityID() As Int64
            Get
                Return _entityID
            End Get
            Set(ByVal value As Int64)
                If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                    _entityID = value
                    ' The cache is cleared before the notification, so a listener that reads Items
                    ' inside the change handler already sees the new value.
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property Entity() As String
            Get
                Return _entity
            End Get
            Set(ByVal value As String)
                ' The three null-aware tests avoid calling Equals on a Nothing field. Nothing to
                ' "" and "" to Nothing both count as changes. String.Equals is ordinal and
                ' case-sensitive, so "abc" to "ABC" also raises Entity.
                If _entity Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
                    _entity = value
                    _items = Nothing
                    OnPropertyChanged("Entity")
                End If
            End Set
        End Property

        Public Overridable Property ItemID() As Int64
            Get
                Return _itemID
            End Get
            Set(ByVal value As Int64)
                If CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing) Then
                    _itemID = value
                    _items = Nothing
                    OnPropertyChanged("ItemID")
                End If
            End Set
        End Property

        Public Overridable Property ItemCode() As String
            Get
                Return _itemCode
            End Get
            Set(ByVal value As String)
                ' Same guard as Entity. Because it is case-sensitive, an item code that differs
                ' only in letter case is stored and raises ItemCode.
                If _itemCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                    _itemCode = value
                    _items = Nothing
                    OnPropertyChanged("ItemCode")
                End If
            End Set
        End Property

        Public Overridable Property InventoryUnit() As String
            Get
                Return _inventoryUnit
            End Get
            Set(ByVal value As String)
                If _inventoryUnit Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value)) OrElse (value Is Nothing AndAlso _inventoryUnit IsNot Nothing) Then
                    _inventoryUnit = value
                    _items = Nothing
                    OnPropertyChanged("InventoryUnit")
                End If
            End Set
        End Property

        Public Overridable Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                ' Same null-aware guard. A reader-built instance may hold Nothing here, so setting
                ' "" on it still counts as a change and clears Items.
                If _description Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                    _description = value
                    _items = Nothing
                    OnPropertyChanged("Description")
                End If
            End Set
        End Property

        Public Overridable Property StocktakeGroup() As String
            Get
                Return _stocktakeGroup
            End Get
            Set(ByVal value As String)
                If _stocktakeGroup Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _stocktakeGroup.Equals(value)) OrElse (value Is Nothing AndAlso _stocktakeGroup IsNot Nothing) Then
                    _stocktakeGroup = value
                    _items = Nothing
                    OnPropertyChanged("StocktakeGroup")
                End If
            End Set
        End Property

        Public Overridable Property OpeningStock() As Double
            Get
                Return _openingStock
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. Assigning NaN
                ' over NaN, or -0.0 over 0.0, therefore raises no notification.
                If CObj(_openingStock) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _openingStock.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_openingStock) IsNot Nothing) Then
                    _openingStock = value
                    _items = Nothing
                    OnPropertyChanged("OpeningStock")
                End If
            End Set
        End Property

        Public Overridable Property Purchase() As Double
            Get
                Return _purchase
            End Get
            Set(ByVal value As Double)
                If CObj(_purchase) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _purchase.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_purchase) IsNot Nothing) Then
                    _purchase = value
                    _items = Nothing
                    OnPropertyChanged("Purchase")
                End If
            End Set
        End Property

        Public Overridable Property TransferIn() As Double
            Get
                Return _transferIn
            End Get
            Set(ByVal value As Double)
                If CObj(_transferIn) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferIn.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferIn) IsNot Nothing) Then
                    _transferIn = value
                    _items = Nothing
                    OnPropertyChanged("TransferIn")
                End If
            End Set
        End Property

        Public Overridable Property TransferOut() As Double
            Get
                Return _transferOut
            End Get
            Set(ByVal value As Double)
                If CObj(_transferOut) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transferOut.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferOut) IsNot Nothing) Then
                    _transferOut = value
                    _items = Nothing
                    OnPropertyChanged("TransferOut")
                End If
            End Set
        End Property

        Public Overridable Property ClosingStock() As Double
            Get
                Return _closingStock
            End Get
            Set(ByVal value As Double)
                ' Same value-type guard as OpeningStock. Only a numerically different value is
                ' stored and reported.
                If CObj(_closingStock) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _closingStock.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_closingStock) IsNot Nothing) Then
                    _closingStock = value
                    _items = Nothing
                    OnPropertyChanged("ClosingStock")
                End If
            End Set
        End Property

        Public Overridable Property Used() As Double
            Get
                Return _used
            End Get
            Set(ByVal value As Double)
                ' Used feeds Variance, Missing and WastePercentage, but only "Used" is announced.
                ' A listener showing the calculated values must refresh them itself on this event.
                If CObj(_used) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _used.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_used) IsNot Nothing) Then
                    _used = value
                    _items = Nothing
                    OnPropertyChanged("Used")
                End If
            End Set
        End Property

        Public Overridable Property Sold() As Double
            Get
                Return _sold
            End Get
            Set(ByVal value As Double)
                ' Sold is both subtracted and the divisor in WastePercentage. Moving it from 0 to
                ' a positive value switches that property from the 0 fallback to a real ratio, yet
                ' only "Sold" is raised.
                If CObj(_sold) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _sold.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sold) IsNot Nothing) Then
                    _sold = value
                    _items = Nothing
                    OnPropertyChanged("Sold")
                End If
            End Set
        End Property

        Public Overridable Property Waste() As Double
            Get
                Return _waste
            End Get
            Set(ByVal value As Double)
                ' Waste changes only Missing among the calculated properties; Variance and
                ' WastePercentage ignore it.
                If CObj(_waste) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _waste.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_waste) IsNot Nothing) Then
                    _waste = value
                    _items = Nothing
                    OnPropertyChanged("Waste")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Built once per change and then reused, with keys matching the column names the
        ''' constructors read. Only the fifteen stored values are included, not the calculated ones.
        ''' The returned dictionary is the cache itself, so edits made to it do not reach the fields
        ''' and last until a setter clears it.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("EntityID", _entityID)
                    _items.Add("Entity", _entity)
                    _items.Add("ItemID", _itemID)
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("InventoryUnit", _inventoryUnit)
                    _items.Add("Description", _description)
                    _items.Add("StocktakeGroup", _stocktakeGroup)
                    _items.Add("OpeningStock", _openingStock)
                    _items.Add("Purchase", _purchase)
                    _items.Add("TransferIn", _transferIn)
                    _items.Add("TransferOut", _transferOut)
                    _items.Add("ClosingStock", _closingStock)
                    _items.Add("Used", _used)
                    _items.Add("Sold", _sold)
                    _items.Add("Waste", _waste)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on each call, holding the fifteen stored properties in the same
        ''' order as Items. Type.GetProperty returns Nothing for a name that matches no public
        ''' property, so renaming a property means updating its string here too.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim properties As New PropertyInfoCollection
            Dim usageType As Type = GetType(InventoryUsage)
            properties.Add(usageType.GetProperty("EntityID"))
            properties.Add(usageType.GetProperty("Entity"))
            properties.Add(usageType.GetProperty("ItemID"))
            properties.Add(usageType.GetProperty("ItemCode"))
            properties.Add(usageType.GetProperty("InventoryUnit"))
            properties.Add(usageType.GetProperty("Description"))
            properties.Add(usageType.GetProperty("StocktakeGroup"))
            properties.Add(usageType.GetProperty("OpeningStock"))
            properties.Add(usageType.GetProperty("Purchase"))
            properties.Add(usageType.GetProperty("TransferIn"))
            properties.Add(usageType.GetProperty("TransferOut"))
            properties.Add(usageType.GetProperty("ClosingStock"))
            properties.Add(usageType.GetProperty("Used"))
            properties.Add(usageType.GetProperty("Sold"))
            properties.Add(usageType.GetProperty("Waste"))
            Return properties
        End Function

        ''' <summary>
        ''' Kept separate from PropertyInformation so that what CreateReader exposes can differ
        ''' later; today it is the same list.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

        ''' <summary>
        ''' Setting Nothing on an Int64 or Double stores 0, which the new instance already holds, so
        ''' those setters raise nothing. Setting String.Empty over Nothing is a change, so each
        ''' string setter stores "" and raises its event. The result has empty strings, not the
        ''' Nothing left by the parameterless constructor.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As InventoryUsage
            Get
                ' The check and the assignment are not synchronized, so two first callers can each
                ' build an instance; the last assignment is the one kept.
                If _empty Is Nothing Then
                    Dim emptyInstance As New InventoryUsage
                    With emptyInstance
                        .EntityID = Nothing
                        .Entity = [String].Empty
                        .ItemID = Nothing
                        .ItemCode = [String].Empty
                        .InventoryUnit = [String].Empty
                        .Description = [String].Empty
                        .StocktakeGroup = [String].Empty
                        .OpeningStock = Nothing
                        .Purchase = Nothing
                        .TransferIn = Nothing
                        .TransferOut = Nothing
                        .ClosingStock = Nothing
                        .Used = Nothing
                        .Sold = Nothing
                        .Waste = Nothing
                    End With
                    _empty = emptyInstance

                End If
                Return _empty
            End Get
        End Property

#End Region


    End Class
#End Region

#Region "Inventory Usage List"
    ''' <summary>
    ''' Plain List of InventoryUsage, adding constructors that fill it from a reader and helpers
    ''' that expose it as base entities or as a data reader.
    ''' </summary>
    <Serializable()> _
    Public Class InventoryUsageList
        Inherits List(Of InventoryUsage)

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of InventoryUsage))
            MyBase.New(collection)
        End Sub

        ''' <summary>
        ''' Closes the reader after loading, which suits a reader used only for this list.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub
        ''' <summary>
        ''' Passes False to each item so the reader stays open across rows. Finally closes the
        ''' reader only when asked and when it is still open. An exception part-way through loading
        ''' therefore still releases the reader, while closeAfterRead False leaves it open for the
        ''' caller, for instance to move to a further result set.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            Try
                While reader.Read
                    Add(New InventoryUsage(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
        End Sub

#End Region

#Region " Functions "

        ''' <summary>
        ''' Copies the references into a new list typed as the base class, for code that only
        ''' accepts EntityBase lists. Adding to or removing from either list leaves the other alone,
        ''' but both share the same InventoryUsage instances.
        ''' </summary>
        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
        End Function

#End Region

#Region " Readers "

        ''' <summary>
        ''' Hands the list itself and ReaderPropertyInformation to the reader. Its columns follow
        ''' that property order, and calculated values such as Variance are not among them.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of InventoryUsage)
            Return New MxBusinessObjectDataReader(Of InventoryUsage)(Me, InventoryUsage.ReaderPropertyInformation)
        End Function

#End Region

    End Class
#End Region

End Namespace

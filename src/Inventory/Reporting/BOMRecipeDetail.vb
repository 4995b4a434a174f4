' Holds one bill-of-materials reporting line: five header item values paired with eleven values
' for one child component. An instance is filled by the sixteen-argument constructor, from a
' DataRow, from an IDataReader positioned on a row, or from an IDictionary keyed by property name.
' After that it changes only through the property setters. On a real change, each setter drops the
' cached Items dictionary and then calls OnPropertyChanged, so the next Items read rebuilds from
' the current fields. PropertyInformation lists the sixteen properties by reflection for the list
' class's reader, and Empty gives a shared instance holding MinValue and String.Empty sentinels.
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Business
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Data

Namespace Inventory.Reporting
    <Serializable()> _
    Public Class BOMRecipeDetail
        Inherits EntityBase
#Region "Field Members"
        ''' <summary>
        ''' DebuggerBrowsable Never on each backing field hides it from the debugger's variable
        ''' windows, so each value shows once, under its property.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _headerItemID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _headerItemCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _headerDescription As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _headerInventoryUnit As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _headerBOMQty As Double

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _childItemBOMID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _childItemID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _childItemType As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _childItemCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _childDescription As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _childQuantity As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _childUnit As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _childZoneID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _childZone As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _childServiceTypeID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _childClassification As String

        ''' <summary>
        ''' Created lazily on the first read of Empty and then returned to every later caller of
        ''' that property.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As BOMRecipeDetail
        ''' <summary>
        ''' Cache for the name-to-value snapshot built by Items; Nothing means not yet built or out
        ''' of date, and every setter resets it to Nothing when its value actually changes.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
#End Region
#Region "Properties"
        ''' <summary>
        ''' The properties are Overridable, but the constructors and Items read and write the
        ''' backing fields directly, so an override of a getter or setter is bypassed on those
        ''' paths.
        ''' </summary>
        Public Overridable Property HeaderItemID() As Long
            Get
                Return _headerItemID
            End Get
            Set(ByVal value As Long)
                ' Nullable.Equals widens both Longs to Nullable(Of Long) and compares them by
                ' value, so assigning 42 over 42 does nothing, while assigning 42 over 41 stores
                ' it, clears the cache and notifies.
                If Nullable.Equals(_headerItemID, value) = False Then
                    _headerItemID = value
                    ' The cache is cleared before notifying, so a handler that reads Items from
                    ' inside OnPropertyChanged already gets a dictionary holding the new value.
                    _items = Nothing
                    OnPropertyChanged("HeaderItemID")
                End If
            End Set
        End Property

        Public Overridable Property HeaderItemCode() As String
            Get
                Return _headerItemCode
            End Get
            Set(ByVal value As String)
                ' The shared String.Equals is ordinal and case-sensitive, and treats two Nothing
                ' values as equal; Nothing to String.Empty counts as a change, and so does "abc"
                ' to "ABC".
                If String.Equals(_headerItemCode, value) = False Then
                    _headerItemCode = value
                    _items = Nothing
                    OnPropertyChanged("HeaderItemCode")
                End If
            End Set
        End Property

        Public Overridable Property HeaderDescription() As String
            Get
                Return _headerDescription
            End Get
            Set(ByVal value As String)
                If String.Equals(_headerDescription, value) = False Then
                    _headerDescription = value
                    _items = Nothing
                    OnPropertyChanged("HeaderDescription")
                End If
            End Set
        End Property

        Public Overridable Property HeaderInventoryUnit() As String
            Get
                Return _headerInventoryUnit
            End Get
            Set(ByVal value As String)
                If String.Equals(_headerInventoryUnit, value) = False Then
                    _headerInventoryUnit = value
                    _items = Nothing
                    OnPropertyChanged("HeaderInventoryUnit")
                End If
            End Set
        End Property

        Public Overridable Property HeaderBOMQty() As Double
            Get
                Return _headerBOMQty
            End Get
            Set(ByVal value As Double)
                ' For Double, Nullable.Equals falls through to Double.Equals, so NaN over NaN is
                ' no change and 0.0 over -0.0 is no change either, because those two compare
                ' equal.
                If Nullable.Equals(_headerBOMQty, value) = False Then
                    _headerBOMQty = value
                    _items = Nothing
                    OnPropertyChanged("HeaderBOMQty")
                End If
            End Set
        End Property

        Public Overridable Property ChildItemBOMID() As Integer
            Get
                Return _childItemBOMID
            End Get
            Set(ByVal value As Integer)
                If Nullable.Equals(_childItemBOMID, value) = False Then
                    _childItemBOMID = value
                    _items = Nothing
                    OnPropertyChanged("ChildItemBOMID")
                End If
            End Set
        End Property

        Public Overridable Property ChildItemID() As Long
            Get
                Return _childItemID
            End Get
            Set(ByVal value As Long)
                If Nullable.Equals(_childItemID, value) = False Then
                    _childItemID = value
                    _items = Nothing
                    OnPropertyChanged("ChildItemID")
                End If
            End Set
        End Property

        Public Overridable Property ChildItemType() As String
            Get
                Return _childItemType
            End Get
            Set(ByVal value As String)
                If String.Equals(_childItemType, value) = False Then
                    _childItemType = value
                    _items = Nothing
                    OnPropertyChanged("ChildItemType")
                End If
            End Set
        End Property

        Public Overridable Property ChildItemCode() As String
            Get
                Return _childItemCode
            End Get
            Set(ByVal value As String)
                If String.Equals(_childItemCode, value) = False Then
                    _childItemCode = value
                    _items = Nothing
                    OnPropertyChanged("ChildItemCode")
                End If
            End Set
        End Property

        Public Overridable Property ChildDescription() As String
            Get
                Return _childDescription
            End Get
            Set(ByVal value As String)
                If String.Equals(_childDescription, value) = False Then
                    _childDescription = value
                    _items = Nothing
                    OnPropertyChanged("ChildDescription")
                End If
            End Set
        End Property

        Public Overridable Property ChildQuantity() As Double
            Get
                Return _childQuantity
            End Get
            Set(ByVal value As Double)
                ' The comparison is exact: assigning 0.1 + 0.2 over 0.3 counts as a change,
                ' because the sum is 0.30000000000000004.
                If Nullable.Equals(_childQuantity, value) = False Then
                    _childQuantity = value
                    _items = Nothing
                    OnPropertyChanged("ChildQuantity")
                End If
            End Set
        End Property

        Public Overridable Property ChildUnit() As String
            Get
                Return _childUnit
            End Get
            Set(ByVal value As String)
                If String.Equals(_childUnit, value) = False Then
                    _childUnit = value
                    _items = Nothing
                    OnPropertyChanged("ChildUnit")
                End If
            End Set
        End Property

        Public Overridable Property ChildZoneID() As Integer
            Get
                Return _childZoneID
            End Get
            Set(ByVal value As Integer)
                If Nullable.Equals(_childZoneID, value) = False Then
                    _childZoneID = value
                    _items = Nothing
                    OnPropertyChanged("ChildZoneID")
                End If
            End Set
        End Property

        Public Overridable Property ChildZone() As String
            Get
                Return _childZone
            End Get
            Set(ByVal value As String)
                ' ChildZone and ChildZoneID are kept in separate fields with no link between them;
                ' each setter updates only its own value.
                If String.Equals(_childZone, value) = False Then
                    _childZone = value
                    _items = Nothing
                    OnPropertyChanged("ChildZone")
                End If
            End Set
        End Property

        Public Overridable Property ChildServiceTypeID() As Integer
            Get
                Return _childServiceTypeID
            End Get
            Set(ByVal value As Integer)
                If Nullable.Equals(_childServiceTypeID, value) = False Then
                    _childServiceTypeID = value
                    _items = Nothing
                    OnPropertyChanged("ChildServiceTypeID")
                End If
            End Set
        End Property

        Public Overridable Property ChildClassification() As String
            Get
                Return _childClassification
            End Get
            Set(ByVal value As String)
                If String.Equals(_childClassification, value) = False Then
                    _childClassification = value
                    _items = Nothing
                    OnPropertyChanged("ChildClassification")
                End If
            End Set
        End Property

#End Region
#Region "Constructors"
        ''' <summary>
        ''' Leaves every field at its .NET default (0 or Nothing), not at the sentinels Empty uses;
        ''' Empty starts from this constructor and then sets the sentinels through the setters.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Assigns the fields directly, so no OnPropertyChanged is raised; _items is still Nothing
        ''' here, so the first Items read reflects these arguments.
        ''' </summary>
        Public Sub New(ByVal headerItemID As Long, ByVal headerItemCode As String, ByVal headerDescription As String, ByVal headerInventoryUnit As String, ByVal headerBOMQty As Double, ByVal childItemBOMID As Integer, ByVal childItemID As Long, ByVal childItemType As String, ByVal childItemCode As String, ByVal childDescription As String, ByVal childQuantity As Double, ByVal childUnit As String, ByVal childZoneID As Integer, ByVal childZone As String, ByVal childServiceTypeID As Integer, ByVal childClassification As String)

            Me._headerItemID = headerItemID
            Me._headerItemCode = headerItemCode
            Me._headerDescription = headerDescription
            Me._headerInventoryUnit = headerInventoryUnit
            Me._headerBOMQty = headerBOMQty
            Me._childItemBOMID = childItemBOMID
            Me._childItemID = childItemID
            Me._childItemType = childItemType
            Me._childItemCode = childItemCode
            Me._childDescription = childDescription
            Me._childQuantity = childQuantity
            Me._childUnit = childUnit
            Me._childZoneID = childZoneID
            Me._childZone = childZone
            Me._childServiceTypeID = childServiceTypeID
            Me._childClassification = childClassification

        End Sub
        Public Sub New(ByVal row As DataRow)
            ' Each column is looked up by the property's name; numeric columns pass their type's
            ' MinValue and string columns pass Nothing as the default argument, the same defaults
            ' the reader constructor passes.
            Me._headerItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "HeaderItemID", Long.MinValue)
            Me._headerItemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "HeaderItemCode", Nothing)
            Me._headerDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "HeaderDescription", Nothing)
            Me._headerInventoryUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "HeaderInventoryUnit", Nothing)
            Me._headerBOMQty = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "HeaderBOMQty", Double.MinValue)
            Me._childItemBOMID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Integer)(row, "ChildItemBOMID", Integer.MinValue)
            Me._childItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "ChildItemID", Long.MinValue)
            Me._childItemType = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "ChildItemType", Nothing)
            Me._childItemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "ChildItemCode", Nothing)
            Me._childDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "ChildDescription", Nothing)
            Me._childQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "ChildQuantity", Double.MinValue)
            Me._childUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "ChildUnit", Nothing)
            Me._childZoneID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Integer)(row, "ChildZoneID", Integer.MinValue)
            Me._childZone = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "ChildZone", Nothing)
            Me._childServiceTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Integer)(row, "ChildServiceTypeID", Integer.MinValue)
            Me._childClassification = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "ChildClassification", Nothing)
        End Sub
        ''' <summary>
        ''' Passes True, so the reader is closed once this one row's values are taken;
        ''' BOMRecipeDetailList uses the two-argument form with False because it keeps reading.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' This constructor makes no Read call, so the caller must already have positioned the
            ' reader on the row to copy; BOMRecipeDetailList calls Read before each instance.
            Me._headerItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "HeaderItemID", Long.MinValue)
            Me._headerItemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "HeaderItemCode", Nothing)
            Me._headerDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "HeaderDescription", Nothing)
            Me._headerInventoryUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "HeaderInventoryUnit", Nothing)
            Me._headerBOMQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "HeaderBOMQty", Double.MinValue)
            Me._childItemBOMID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "ChildItemBOMID", Integer.MinValue)
            Me._childItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "ChildItemID", Long.MinValue)
            Me._childItemType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ChildItemType", Nothing)
            Me._childItemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ChildItemCode", Nothing)
            Me._childDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ChildDescription", Nothing)
            Me._childQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "ChildQuantity", Double.MinValue)
            Me._childUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ChildUnit", Nothing)
            Me._childZoneID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "ChildZoneID", Integer.MinValue)
            Me._childZone = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ChildZone", Nothing)
            Me._childServiceTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "ChildServiceTypeID", Integer.MinValue)
            Me._childClassification = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ChildClassification", Nothing)

            ' The close comes only after all sixteen fields are read; if any read throws, this
            ' line is never reached and the reader stays open.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub
        Public Sub New(ByVal dictionary As IDictionary)
            ' The keys are the property names, the same keys Items writes, so an Items dictionary
            ' from another instance can be passed in; string fields here pass String.Empty instead
            ' of Nothing as the default argument, matching Empty.
            Me._headerItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "HeaderItemID", Long.MinValue)
            Me._headerItemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HeaderItemCode", String.Empty)
            Me._headerDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HeaderDescription", String.Empty)
            Me._headerInventoryUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HeaderInventoryUnit", String.Empty)
            Me._headerBOMQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "HeaderBOMQty", Double.MinValue)
            Me._childItemBOMID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ChildItemBOMID", Integer.MinValue)
            Me._childItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ChildItemID", Long.MinValue)
            Me._childItemType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ChildItemType", String.Empty)
            Me._childItemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ChildItemCode", String.Empty)
            Me._childDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ChildDescription", String.Empty)
            Me._childQuantity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ChildQuantity", Double.MinValue)
            Me._childUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ChildUnit", String.Empty)
            Me._childZoneID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ChildZoneID", Integer.MinValue)
            Me._childZone = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ChildZone", String.Empty)
            Me._childServiceTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ChildServiceTypeID", Integer.MinValue)
            Me._childClassification = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ChildClassification", String.Empty)
        End Sub
#End Region
#Region "Override Properties"
        ''' <summary>
        ''' XmlIgnore keeps XmlSerializer from writing this dictionary; the public properties
        ''' already carry the same values.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Rebuilt only while _items is Nothing, so repeated reads return the same
                ' dictionary object until a setter clears it; writes into that dictionary never
                ' reach the fields and are lost on the next real property change.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' Keys follow the same sixteen names and order as the constructors and
                    ' PropertyInformation.
                    _items.Add("HeaderItemID", _headerItemID)
                    _items.Add("HeaderItemCode", _headerItemCode)
                    _items.Add("HeaderDescription", _headerDescription)
                    _items.Add("HeaderInventoryUnit", _headerInventoryUnit)
                    _items.Add("HeaderBOMQty", _headerBOMQty)
                    _items.Add("ChildItemBOMID", _childItemBOMID)
                    _items.Add("ChildItemID", _childItemID)
                    _items.Add("ChildItemType", _childItemType)
                    _items.Add("ChildItemCode", _childItemCode)
                    _items.Add("ChildDescription", _childDescription)
                    _items.Add("ChildQuantity", _childQuantity)
                    _items.Add("ChildUnit", _childUnit)
                    _items.Add("ChildZoneID", _childZoneID)
                    _items.Add("ChildZone", _childZone)
                    _items.Add("ChildServiceTypeID", _childServiceTypeID)
                    _items.Add("ChildClassification", _childClassification)
                End If
                Return _items
            End Get
        End Property

        Public Shared ReadOnly Property Empty() As BOMRecipeDetail
            Get
                ' Built on first use through the setters, so each sentinel passes the normal
                ' change checks: HeaderItemCode goes from Nothing to String.Empty, which
                ' String.Equals counts as a change, and HeaderItemID goes from 0 to Long.MinValue.
                If _empty Is Nothing Then
                    Dim emptyInstance As New BOMRecipeDetail()
                    With emptyInstance
                        .HeaderItemID = Long.MinValue
                        .HeaderItemCode = String.Empty
                        .HeaderDescription = String.Empty
                        .HeaderInventoryUnit = String.Empty
                        .HeaderBOMQty = Double.MinValue
                        .ChildItemBOMID = Integer.MinValue
                        .ChildItemID = Long.MinValue
                        .ChildItemType = String.Empty
                        .ChildItemCode = String.Empty
                        .ChildDescription = String.Empty
                        .ChildQuantity = Double.MinValue
                        .ChildUnit = String.Empty
                        .ChildZoneID = Integer.MinValue
                        .ChildZone = String.Empty
                        .ChildServiceTypeID = Integer.MinValue
                        .ChildClassification = String.Empty
                    End With
                    ' Every later call returns this same object, so a property changed through one
                    ' caller's reference is seen by all callers of Empty.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
#End Region
#Region "PropertyInformation Shared Method"
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim infoCollection As New RENVATEC.Utilities.PropertyInfoCollection()
            ' Each property is found by its name string with reflection; if a string no longer
            ' matches a public property, GetProperty returns Nothing and that Nothing is what gets
            ' passed to Add.
            Dim thisType As Type = GetType(BOMRecipeDetail)

            Call infoCollection.Add(thisType.GetProperty("HeaderItemID"))
            Call infoCollection.Add(thisType.GetProperty("HeaderItemCode"))
            Call infoCollection.Add(thisType.GetProperty("HeaderDescription"))
            Call infoCollection.Add(thisType.GetProperty("HeaderInventoryUnit"))
            Call infoCollection.Add(thisType.GetProperty("HeaderBOMQty"))
            Call infoCollection.Add(thisType.GetProperty("ChildItemBOMID"))
            Call infoCollection.Add(thisType.GetProperty("ChildItemID"))
            Call infoCollection.Add(thisType.GetProperty("ChildItemType"))
            Call infoCollection.Add(thisType.GetProperty("ChildItemCode"))
            Call infoCollection.Add(thisType.GetProperty("ChildDescription"))
            Call infoCollection.Add(thisType.GetProperty("ChildQuantity"))
            Call infoCollection.Add(thisType.GetProperty("ChildUnit"))
            Call infoCollection.Add(thisType.GetProperty("ChildZoneID"))
            Call infoCollection.Add(thisType.GetProperty("ChildZone"))
            Call infoCollection.Add(thisType.GetProperty("ChildServiceTypeID"))
            Call infoCollection.Add(thisType.GetProperty("ChildClassification"))
            Return infoCollection
        End Function

        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            ' Returns exactly the PropertyInformation list; BOMRecipeDetailList.CreateReader
            ' passes it to MxBusinessObjectDataReader.
            Return PropertyInformation()
        End Function
#End Region

    End Class
End Namespace

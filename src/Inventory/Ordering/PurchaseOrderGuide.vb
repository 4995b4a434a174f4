' Holds one row of a purchase order guide: six text fields and a standard order quantity, each
' exposed as a property that raises a change notification. Objects are filled from a full argument
' list, from the current row of an IDataReader, or from a dictionary keyed by property names, and
' those paths write the fields directly without notifications. Items lazily builds a dictionary
' using the same keys, and every setter clears it so the next read reflects the change. Empty
' supplies one shared placeholder, and PropertyInformation lists the seven properties for
' reflection-based callers.
Option Strict On
Option Explicit On

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Inventory.Ordering

''' <summary>
''' Unlike the rule groups, the class derives from EntityBase and carries no add or delete
''' attributes.
''' </summary>
<System.Serializable()> _
Public Class PurchaseOrderGuide
    Inherits EntityBase

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _headerTitle As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseUnit As String
    ''' <summary>
    ''' Double.MinValue is the fallback used by the reader and dictionary constructors and the value
    ''' set by Empty, so it marks a quantity that was not supplied rather than a real order amount.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _standardOrderQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sortField As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As PurchaseOrderGuide
    ''' <summary>
    ''' Snapshot of the seven fields keyed by property name; Nothing until Items is read, and reset
    ''' by every setter that changes a value.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' The first clause catches a Nothing field before the second calls _entity.Equals, so
            ' that call never runs on Nothing. String.Equals compares by ordinal value, so "abc"
            ' over "ABC" counts as a change, while assigning the same text again raises no event.
            If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property

    Public Overridable Property HeaderTitle() As String
        Get
            Return _headerTitle
        End Get
        Set(ByVal value As String)
            If (_headerTitle Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _headerTitle.Equals(value)) OrElse (value Is Nothing AndAlso _headerTitle IsNot Nothing) Then
                _headerTitle = value
                _items = Nothing
                OnPropertyChanged("HeaderTitle")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property PurchaseUnit() As String
        Get
            Return _purchaseUnit
        End Get
        Set(ByVal value As String)
            If (_purchaseUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _purchaseUnit.Equals(value)) OrElse (value Is Nothing AndAlso _purchaseUnit IsNot Nothing) Then
                _purchaseUnit = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnit")
            End If
        End Set
    End Property

    Public Overridable Property StandardOrderQty() As Double
        Get
            Return _standardOrderQty
        End Get
        Set(ByVal value As Double)
            ' Boxing a Double with CObj never yields Nothing, so the first and third clauses are
            ' always False and only the Equals test decides. For example, 12.0 over 12.0 is
            ' skipped, while 12.5 over 12.0 updates and notifies.
            If (CObj(_standardOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _standardOrderQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_standardOrderQty) IsNot Nothing) Then
                _standardOrderQty = value
                _items = Nothing
                OnPropertyChanged("StandardOrderQty")
            End If
        End Set
    End Property

    Public Overridable Property SortField() As String
        Get
            Return _sortField
        End Get
        Set(ByVal value As String)
            If (_sortField Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _sortField.Equals(value)) OrElse (value Is Nothing AndAlso _sortField IsNot Nothing) Then
                _sortField = value
                _items = Nothing
                OnPropertyChanged("SortField")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Implementing the default constructor
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Implementing the full constructor
    ''' </summary>
    Public Sub New(ByVal entity As String, ByVal headerTitle As String, ByVal itemCode As String, ByVal description As String, ByVal purchaseUnit As String, ByVal standardOrderQty As Double, ByVal sortField As String)
        ' Fields are assigned directly, so no PropertyChanged events fire during construction;
        ' _items is still Nothing, so Items will build from these values.
        Me._entity = entity
        Me._headerTitle = headerTitle
        Me._itemCode = itemCode
        Me._description = description
        Me._purchaseUnit = purchaseUnit
        Me._standardOrderQty = standardOrderQty
        Me._sortField = sortField
    End Sub

    ''' <summary>
    ''' Constructor to initialize properties from dbDataReader
    ''' </summary>
    ''' <param name="reader">db reader coming from database</param>
    ''' <param name="closeAfterRead">flag to pass for calling reader close method</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Strings read from the reader pass Nothing as the fallback, whereas the dictionary
        ' constructor and Empty use String.Empty, so the same missing text can reach the object as
        ' either value depending on its source.
        Me._entity = MxDataUtility.TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
        Me._headerTitle = MxDataUtility.TryGetValueFromReader(reader, "HeaderTitle", CType(Nothing, String))
        Me._itemCode = MxDataUtility.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        Me._description = MxDataUtility.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        Me._purchaseUnit = MxDataUtility.TryGetValueFromReader(reader, "PurchaseUnit", CType(Nothing, String))
        ' The fallback for the quantity is Double.MinValue, matching the dictionary constructor
        ' and Empty.
        Me._standardOrderQty = MxDataUtility.TryGetValueFromReader(reader, "StandardOrderQty", Double.MinValue)
        Me._sortField = MxDataUtility.TryGetValueFromReader(reader, "SortField", CType(Nothing, String))

        ' With the default True the reader is closed after this one row, so a caller building one
        ' object per row of a multi-row result must pass False and close the reader itself.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    '''  Constructor to initialize properties from lookup dictionary
    ''' </summary>
    ''' <param name="dictionary"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Text fields pass String.Empty as their fallback here, unlike the reader constructor's
        ' Nothing.
        Me._entity = MxDataUtility.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
        Me._headerTitle = MxDataUtility.TryGetValueFromDictionary(dictionary, "HeaderTitle", String.Empty)
        Me._itemCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        Me._description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        Me._purchaseUnit = MxDataUtility.TryGetValueFromDictionary(dictionary, "PurchaseUnit", String.Empty)
        Me._standardOrderQty = MxDataUtility.TryGetValueFromDictionary(dictionary, "StandardOrderQty", Double.MinValue)
        Me._sortField = MxDataUtility.TryGetValueFromDictionary(dictionary, "SortField", String.Empty)
    End Sub

    ''' <summary>
    ''' Get the items info as a dictionary
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built only once after construction or after the last change, and
            ' the keys match the strings given to OnPropertyChanged and PropertyInformation.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Entity", _entity)
                _items.Add("HeaderTitle", _headerTitle)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("PurchaseUnit", _purchaseUnit)
                ' The Double is boxed into the dictionary as a copy, so editing that entry does
                ' not change _standardOrderQty; only the setter does.
                _items.Add("StandardOrderQty", _standardOrderQty)
                _items.Add("SortField", _sortField)
            End If

            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As PurchaseOrderGuide
        Get
            ' Created on first use and kept in the shared field, so every caller gets the same
            ' object; changing a property on it alters what later callers see. Each assignment
            ' below goes through a setter, so it also raises PropertyChanged on this new instance.
            If _Empty Is Nothing Then
                Dim emptyInstance As New PurchaseOrderGuide
                With emptyInstance
                    .Entity = String.Empty
                    .HeaderTitle = String.Empty
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .PurchaseUnit = String.Empty
                    ' This differs from the 0 a new instance starts with, so the setter sees a
                    ' change and stores the marker.
                    .StandardOrderQty = Double.MinValue
                    .SortField = String.Empty
                End With
                _Empty = emptyInstance
            End If

            Return _Empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection

        ' A new collection is built on each call, so callers may modify the result without
        ' affecting other callers.
        Dim info As New PropertyInfoCollection
        Dim type As Type = GetType(PurchaseOrderGuide)

        info.Add(type.GetProperty("Entity"))
        info.Add(type.GetProperty("HeaderTitle"))
        info.Add(type.GetProperty("ItemCode"))
        info.Add(type.GetProperty("Description"))
        info.Add(type.GetProperty("PurchaseUnit"))
        info.Add(type.GetProperty("StandardOrderQty"))
        info.Add(type.GetProperty("SortField"))
        Return info
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Reader columns use the same names as the properties, so the reader view returns the same
        ' seven entries.
        Return PropertyInformation()
    End Function


End Class

End Namespace

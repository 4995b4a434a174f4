' Holds one row of a non-standard purchase order guide, which extends the standard row's text
' fields with a location name, a location ID, a location sort order and a travel path. Each value
' is exposed as a property that raises a change notification, while the constructors fill fields
' directly from arguments, the current row of an IDataReader, or a dictionary keyed by property
' names. Items builds a lazily cached dictionary under the same keys, and every setter clears it.
' Empty returns one shared placeholder whose numeric fields carry their type's MinValue, and
' PropertyInformation lists all nine properties for reflection-based callers.
Option Strict On
Option Explicit On

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Inventory.Ordering

''' <summary>
''' Serializable entity derived from EntityBase that does not implement its own equality, so two
''' rows with identical values are compared however EntityBase defines it.
''' </summary>
<System.Serializable()> _
Public Class PurchaseOrderGuideNonStandard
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
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _location As String
    ''' <summary>
    ''' Long.MinValue is the fallback in both data constructors and the value set by Empty, so it
    ''' marks an ID that was not supplied; a new instance from the default constructor holds 0
    ''' instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityLocationID As Long
    ''' <summary>
    ''' The sort order and travel path below use Integer.MinValue in the same way when no value is
    ''' supplied.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _locationSortOrder As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _travelPath As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As PurchaseOrderGuideNonStandard
    ''' <summary>
    ''' Cached view of all nine fields keyed by property name; Nothing until Items is first read and
    ''' after any setter changes a value.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' The first clause handles a Nothing field, so _entity.Equals in the second clause is
            ' only evaluated on a non-Nothing field. Reassigning identical text raises no event,
            ' while differently cased text does.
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

    Public Overridable Property Location() As String
        Get
            Return _location
        End Get
        Set(ByVal value As String)
            ' Same change test as the other string properties: Nothing to "A" and "A" to Nothing
            ' both notify, but Nothing to Nothing does not.
            If (_location Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _location.Equals(value)) OrElse (value Is Nothing AndAlso _location IsNot Nothing) Then
                _location = value
                _items = Nothing
                OnPropertyChanged("Location")
            End If
        End Set
    End Property

    Public Overridable Property EntityLocationID() As Long
        Get
            Return _entityLocationID
        End Get
        Set(ByVal value As Long)
            ' CObj boxes the Long, and a boxed value is never Nothing, so only the middle Equals
            ' clause can be True. For example, 7 over 7 is ignored, while 8 over 7 stores the new
            ' ID, clears the cache and notifies.
            If (CObj(_entityLocationID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityLocationID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityLocationID) IsNot Nothing) Then
                _entityLocationID = value
                _items = Nothing
                OnPropertyChanged("EntityLocationID")
            End If
        End Set
    End Property

    Public Overridable Property LocationSortOrder() As Integer
        Get
            Return _locationSortOrder
        End Get
        Set(ByVal value As Integer)
            ' The same reasoning applies to the Integer: only a differing value gets past this
            ' test.
            If (CObj(_locationSortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _locationSortOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_locationSortOrder) IsNot Nothing) Then
                _locationSortOrder = value
                _items = Nothing
                OnPropertyChanged("LocationSortOrder")
            End If
        End Set
    End Property

    Public Overridable Property TravelPath() As Integer
        Get
            Return _travelPath
        End Get
        Set(ByVal value As Integer)
            If (CObj(_travelPath) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _travelPath.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_travelPath) IsNot Nothing) Then
                _travelPath = value
                _items = Nothing
                OnPropertyChanged("TravelPath")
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
    Public Sub New(ByVal entity As String, ByVal headerTitle As String, ByVal itemCode As String, ByVal description As String, ByVal purchaseUnit As String, ByVal location As String, ByVal entityLocationID As Long, ByVal locationSortOrder As Integer, ByVal travelPath As Integer)
        ' Direct field writes skip OnPropertyChanged, so listeners attached later see no events
        ' for these starting values.
        Me._entity = entity
        Me._headerTitle = headerTitle
        Me._itemCode = itemCode
        Me._description = description
        Me._purchaseUnit = purchaseUnit
        Me._location = location
        Me._entityLocationID = entityLocationID
        Me._locationSortOrder = locationSortOrder
        Me._travelPath = travelPath
    End Sub

    ''' <summary>
    ''' Constructor to initialize properties from dbDataReader
    ''' </summary>
    ''' <param name="reader">db reader coming from database</param>
    Public Sub New(ByVal reader As IDataReader)
        ' Delegates with closeAfterRead True, so this overload always closes the reader after
        ' reading one row.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Constructor to initialize properties from dbDataReader
    ''' </summary>
    ''' <param name="reader">db reader coming from database</param>
    ''' <param name="closeAfterRead">flag to pass for calling reader close method</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Text columns pass Nothing as the fallback here, while the dictionary constructor and
        ' Empty use String.Empty for the same properties.
        Me._entity = MxDataUtility.TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
        Me._headerTitle = MxDataUtility.TryGetValueFromReader(reader, "HeaderTitle", CType(Nothing, String))
        Me._itemCode = MxDataUtility.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        Me._description = MxDataUtility.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        Me._purchaseUnit = MxDataUtility.TryGetValueFromReader(reader, "PurchaseUnit", CType(Nothing, String))
        Me._location = MxDataUtility.TryGetValueFromReader(reader, "Location", CType(Nothing, String))
        ' Numeric columns pass their type's MinValue as the fallback, matching the dictionary
        ' constructor and Empty.
        Me._entityLocationID = MxDataUtility.TryGetValueFromReader(reader, "EntityLocationID", Long.MinValue)
        Me._locationSortOrder = MxDataUtility.TryGetValueFromReader(reader, "LocationSortOrder", Integer.MinValue)
        Me._travelPath = MxDataUtility.TryGetValueFromReader(reader, "TravelPath", Integer.MinValue)

        ' Closing ends the reader, so a caller building several objects from one result set must
        ' use the two-argument form with False and close the reader itself.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    '''  Constructor to initialize properties from lookup dictionary
    ''' </summary>
    ''' <param name="dictionary"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Text keys pass String.Empty as their fallback here, unlike the reader constructor's
        ' Nothing.
        Me._entity = MxDataUtility.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
        Me._headerTitle = MxDataUtility.TryGetValueFromDictionary(dictionary, "HeaderTitle", String.Empty)
        Me._itemCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        Me._description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        Me._purchaseUnit = MxDataUtility.TryGetValueFromDictionary(dictionary, "PurchaseUnit", String.Empty)
        Me._location = MxDataUtility.TryGetValueFromDictionary(dictionary, "Location", String.Empty)
        ' The numeric fallbacks are the same MinValue markers used by the reader constructor and
        ' Empty.
        Me._entityLocationID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityLocationID", Long.MinValue)
        Me._locationSortOrder = MxDataUtility.TryGetValueFromDictionary(dictionary, "LocationSortOrder", Integer.MinValue)
        Me._travelPath = MxDataUtility.TryGetValueFromDictionary(dictionary, "TravelPath", Integer.MinValue)
    End Sub

    ''' <summary>
    ''' Get the items info as a dictionary
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built only when no cached copy exists, so repeated reads without intervening changes
            ' return the same dictionary object.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Entity", _entity)
                _items.Add("HeaderTitle", _headerTitle)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("PurchaseUnit", _purchaseUnit)
                _items.Add("Location", _location)
                ' The numeric values are boxed copies, so editing these entries does not change
                ' the fields; only the setters do.
                _items.Add("EntityLocationID", _entityLocationID)
                _items.Add("LocationSortOrder", _locationSortOrder)
                _items.Add("TravelPath", _travelPath)
            End If

            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As PurchaseOrderGuideNonStandard
        Get
            ' The instance is created once and kept in the shared field, so every caller gets the
            ' same object and any property change on it persists for later callers.
            If _Empty Is Nothing Then
                Dim emptyInstance As New PurchaseOrderGuideNonStandard
                With emptyInstance
                    .Entity = String.Empty
                    .HeaderTitle = String.Empty
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .PurchaseUnit = String.Empty
                    .Location = String.Empty
                    ' Each assignment here differs from a new instance's default of 0 or Nothing,
                    ' so every setter stores the value and raises PropertyChanged on the new
                    ' instance.
                    .EntityLocationID = Long.MinValue
                    .LocationSortOrder = Integer.MinValue
                    .TravelPath = Integer.MinValue
                End With
                _Empty = emptyInstance
            End If

            Return _Empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection

        ' A new collection is built on each call, so callers may add to or remove from the result
        ' without affecting other calls.
        Dim info As New PropertyInfoCollection
        Dim type As Type = GetType(PurchaseOrderGuideNonStandard)

        info.Add(type.GetProperty("Entity"))
        info.Add(type.GetProperty("HeaderTitle"))
        info.Add(type.GetProperty("ItemCode"))
        info.Add(type.GetProperty("Description"))
        info.Add(type.GetProperty("PurchaseUnit"))
        info.Add(type.GetProperty("Location"))
        info.Add(type.GetProperty("EntityLocationID"))
        info.Add(type.GetProperty("LocationSortOrder"))
        info.Add(type.GetProperty("TravelPath"))
        Return info
    End Function

    ''' <summary>
    ''' Returns the same nine entries as PropertyInformation, since the reader columns use the same
    ''' names as the properties.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function


End Class

End Namespace

#Region "Generated Code"

#Region "CustomIDMappedImportMapSourceSalesItemDepartment"

''' <summary>
''' Maps one source department code to a sales item department for one import map source and import
''' entity. Each property has a private backing field. Items is a cached dictionary view of those
''' fields, and every setter discards it.
''' </summary>
<System.Serializable(), _
 System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2237:MarkISerializableTypesWithSerializable")> _
Public Class CustomIDMappedImportMapSourceSalesItemDepartment
    Inherits MxBusinessObject

#Region " Business Methods "

    ''' <summary>
    ''' This is the BO declaration of the ImportMapSourceID property
    ''' Holds the Import Map Source ID. This identifies the HiTTM instance to import a record into.
    ''' </summary>
    ''' <value>
    ''' System.Int64
    ''' </value>
    ''' <remarks>
    ''' Holds the Import Map Source ID. This identifies the HiTTM instance to import a record into.
    ''' </remarks>
    Public Overridable Property ImportMapSourceID As Long
        Get
            Return _importMapSourceID
        End Get
        Set(ByVal value As Long)
            _importMapSourceID = value
            ' Clearing the cached dictionary makes the next Items call rebuild it from the current
            ' fields. Without this, Items would keep reporting the old ImportMapSourceID.
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' This is the BO declaration of the ImportEntityID property
    ''' Holds the Import Entity ID.
    ''' </summary>
    ''' <value>
    ''' System.Int64
    ''' </value>
    ''' <remarks>
    ''' Holds the Import Entity ID.
    ''' </remarks>
    Public Overridable Property ImportEntityID As Long
        Get
            Return _importEntityID
        End Get
        Set(ByVal value As Long)
            _importEntityID = value
            ' Every setter must reset the cache in the same way, or Items goes stale for this
            ' field.
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' This is the BO declaration of the SourceDepartmentID property
    ''' Holds the custom delimited string branded department ID to map to HiTTM.
    ''' </summary>
    ''' <value>
    ''' System.String
    ''' </value>
    ''' <remarks>
    ''' Holds the custom delimited string branded department ID to map to HiTTM.
    ''' </remarks>
    Public Overridable Property SourceDepartmentID As String
        Get
            Return _sourceDepartmentID
        End Get
        Set(ByVal value As String)
            _sourceDepartmentID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' This is the BO declaration of the SalesItemDeptID property
    ''' Holds the sales department ID that will be mapped to the SourceDepartmentID in HiTTM.
    ''' </summary>
    ''' <value>
    ''' System.Int64
    ''' </value>
    ''' <remarks>
    ''' Holds the sales department ID that will be mapped to the SourceDepartmentID in HiTTM.
    ''' </remarks>
    Public Overridable Property SalesItemDeptID As Long
        Get
            Return _salesItemDeptID
        End Get
        Set(ByVal value As Long)
            _salesItemDeptID = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Construction "

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="importMapSourceID">Initialize ImportMapSourceID</param>
    ''' <param name="importEntityID">Initialize ImportEntityID</param>
    ''' <param name="sourceDepartmentID">Initialize SourceDepartmentID</param>
    ''' <param name="salesItemDeptID">Initialize SalesItemDeptID</param>
    Public Sub New( _
        ByVal importMapSourceID As Long, _
        ByVal importEntityID As Long, _
        ByVal sourceDepartmentID As String, _
        ByVal salesItemDeptID As Long)
        ' Fields are written directly rather than through the setters. No cache reset is needed
        ' because _items is still Nothing on a new instance.
        _importMapSourceID = importMapSourceID
        _importEntityID = importEntityID
        _sourceDepartmentID = sourceDepartmentID
        _salesItemDeptID = salesItemDeptID

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="reader">Data Reader</param>
    ''' <param name="closeAfterRead">true/false</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Long.MinValue is passed as the fallback for each numeric column. Empty uses the same
        ' value to mean no value, so callers should test for Long.MinValue rather than zero.
        _importMapSourceID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ImportMapSourceID", Long.MinValue)
        _importEntityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ImportEntityID", Long.MinValue)
        ' The fallback here is Nothing, while the dictionary constructor and Empty use
        ' String.Empty. A missing SourceDepartmentID can therefore arrive as either, depending on
        ' how the object was built.
        _sourceDepartmentID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "SourceDepartmentID", Nothing)
        _salesItemDeptID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SalesItemDeptID", Long.MinValue)
        ' Pass False when the reader has more rows to read, as the list classes do. With the
        ' default True the reader is closed after this single row.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="dictionary">Dictionary</param>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Uses the same fallbacks as the reader constructor, except for SourceDepartmentID.
        _importMapSourceID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ImportMapSourceID", Long.MinValue)
        _importEntityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ImportEntityID", Long.MinValue)
        _sourceDepartmentID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SourceDepartmentID", String.Empty)
        _salesItemDeptID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemDeptID", Long.MinValue)

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal source As CustomIDMappedImportMapSourceSalesItemDepartment)
        ' Populate all properties with the source properties.
        ImportMapSourceID = source.ImportMapSourceID
        ' Like the line above, each copy goes through a setter, so the cache is reset. Strings are
        ' immutable, so sharing SourceDepartmentID with the source does not tie the two objects
        ' together. A Nothing source throws NullReferenceException on the first read.
        ImportEntityID = source.ImportEntityID
        SourceDepartmentID = source.SourceDepartmentID
        SalesItemDeptID = source.SalesItemDeptID

    End Sub

#End Region

#Region " Data Items "

    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Dictionary for all Fields in the business object
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built once and reused until a setter clears it. It holds boxed
            ' copies of the field values, so editing an entry does not change the object. A caller
            ' holding an earlier dictionary keeps the old values after a setter runs.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                ' Add new data items.
                _items.Add("ImportMapSourceID", _importMapSourceID)
                _items.Add("ImportEntityID", _importEntityID)
                _items.Add("SourceDepartmentID", _sourceDepartmentID)
                _items.Add("SalesItemDeptID", _salesItemDeptID)

            End If

            Return _items
        End Get
    End Property

#End Region

#Region "Empty property"
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As CustomIDMappedImportMapSourceSalesItemDepartment

    ''' <summary>
    ''' Creates new empty object, used for passing in empty object as parameter of method
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As CustomIDMappedImportMapSourceSalesItemDepartment
        Get
            ' Empty is a single shared, mutable instance created on first use. Assigning any
            ' property on it changes what every later caller of Empty sees.
            If _empty Is Nothing Then
                Dim emptyInstance As New CustomIDMappedImportMapSourceSalesItemDepartment
                With emptyInstance
                    ' The sentinels set here match the fallbacks passed by the constructors:
                    ' Long.MinValue for IDs and String.Empty for the code.
                    .ImportMapSourceID = System.Int64.MinValue
                    .ImportEntityID = System.Int64.MinValue
                    .SourceDepartmentID = String.Empty
                    .SalesItemDeptID = System.Int64.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "Property Information"
    ''' <summary>
    ''' Gets generated property information (ReaderPropertyInformation Method returns {Name, Format, Lookup Entity Type, Lookup Name Property}
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Properties are looked up by name. GetProperty returns Nothing for a name that no longer
        ' matches, so renaming a property means updating these strings. Properties are listed in
        ' the order they are added here.
        Dim result As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As System.Type = GetType(CustomIDMappedImportMapSourceSalesItemDepartment)
        result.Add(t.GetProperty("ImportMapSourceID"))
        result.Add(t.GetProperty("ImportEntityID"))
        result.Add(t.GetProperty("SourceDepartmentID"))
        result.Add(t.GetProperty("SalesItemDeptID"))
        Return result
    End Function
    ''' <summary>
    ''' Gets generated property information (PropertyInformation Method returns BusinessObjectPropertyInfoCollection)
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Builds a new collection on every call, so callers that use it repeatedly should keep the
        ' result.
        Return PropertyInformation()
    End Function
#End Region


#Region "Private Fields"
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
     Private _importMapSourceID As Long

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
     Private _importEntityID As Long

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
     Private _sourceDepartmentID As String

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
     Private _salesItemDeptID As Long

#End Region


End Class
#End Region


#Region "CustomIDMappedImportMapSourceSalesItemGroup"

''' <summary>
''' Maps one source group code to a sales item group for one import map source and import entity. It
''' follows the same cache and sentinel rules as the department mapping class.
''' </summary>
<System.Serializable(), _
 System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2237:MarkISerializableTypesWithSerializable")> _
Public Class CustomIDMappedImportMapSourceSalesItemGroup
    Inherits MxBusinessObject

#Region " Business Methods "

    ''' <summary>
    ''' This is the BO declaration of the ImportMapSourceID property
    ''' Holds the Import Map Source ID. This identifies the HiTTM instance to import the entity to.
    ''' </summary>
    ''' <value>
    ''' System.Int64
    ''' </value>
    ''' <remarks>
    ''' Holds the Import Map Source ID. This identifies the HiTTM instance to import the entity to.
    ''' </remarks>
    Public Overridable Property ImportMapSourceID As Long
        Get
            Return _importMapSourceID
        End Get
        Set(ByVal value As Long)
            _importMapSourceID = value
            ' Setting any property drops the cached Items dictionary, so it is rebuilt from the
            ' current fields.
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' This is the BO declaration of the ImportEntityID property
    ''' Holds the Import Entity ID.
    ''' </summary>
    ''' <value>
    ''' System.Int64
    ''' </value>
    ''' <remarks>
    ''' Holds the Import Entity ID.
    ''' </remarks>
    Public Overridable Property ImportEntityID As Long
        Get
            Return _importEntityID
        End Get
        Set(ByVal value As Long)
            _importEntityID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' This is the BO declaration of the SourceGroupID property
    ''' Holds the custom delimited string branded group ID for HiTTM.
    ''' </summary>
    ''' <value>
    ''' System.String
    ''' </value>
    ''' <remarks>
    ''' Holds the custom delimited string branded group ID for HiTTM.
    ''' </remarks>
    Public Overridable Property SourceGroupID As String
        Get
            Return _sourceGroupID
        End Get
        Set(ByVal value As String)
            _sourceGroupID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' This is the BO declaration of the SalesItemGroupID property
    ''' Holds the sales item group ID that the source group ID will be mapped to.
    ''' </summary>
    ''' <value>
    ''' System.Int64
    ''' </value>
    ''' <remarks>
    ''' Holds the sales item group ID that the source group ID will be mapped to.
    ''' </remarks>
    Public Overridable Property SalesItemGroupID As Long
        Get
            Return _salesItemGroupID
        End Get
        Set(ByVal value As Long)
            _salesItemGroupID = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Construction "

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="importMapSourceID">Initialize ImportMapSourceID</param>
    ''' <param name="importEntityID">Initialize ImportEntityID</param>
    ''' <param name="sourceGroupID">Initialize SourceGroupID</param>
    ''' <param name="salesItemGroupID">Initialize SalesItemGroupID</param>
    Public Sub New( _
        ByVal importMapSourceID As Long, _
        ByVal importEntityID As Long, _
        ByVal sourceGroupID As String, _
        ByVal salesItemGroupID As Long)
        _importMapSourceID = importMapSourceID
        _importEntityID = importEntityID
        _sourceGroupID = sourceGroupID
        _salesItemGroupID = salesItemGroupID

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="reader">Data Reader</param>
    ''' <param name="closeAfterRead">true/false</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Numeric columns fall back to Long.MinValue, the same sentinel Empty uses.
        _importMapSourceID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ImportMapSourceID", Long.MinValue)
        _importEntityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ImportEntityID", Long.MinValue)
        ' A missing SourceGroupID stays Nothing here. It becomes String.Empty from the dictionary
        ' constructor or in Empty.
        _sourceGroupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "SourceGroupID", Nothing)
        _salesItemGroupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SalesItemGroupID", Long.MinValue)
        ' The list constructors pass False so the reader stays open for the next row.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="dictionary">Dictionary</param>
    Public Sub New(ByVal dictionary As IDictionary)
        _importMapSourceID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ImportMapSourceID", Long.MinValue)
        _importEntityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ImportEntityID", Long.MinValue)
        _sourceGroupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SourceGroupID", String.Empty)
        _salesItemGroupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemGroupID", Long.MinValue)

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal source As CustomIDMappedImportMapSourceSalesItemGroup)
        ' Populate all properties with the source properties.
        ImportMapSourceID = source.ImportMapSourceID
        ' Each copy goes through a setter, which resets the cache. A Nothing source throws
        ' NullReferenceException.
        ImportEntityID = source.ImportEntityID
        SourceGroupID = source.SourceGroupID
        SalesItemGroupID = source.SalesItemGroupID

    End Sub

#End Region

#Region " Data Items "

    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Dictionary for all Fields in the business object
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only after a setter clears it. Entries are boxed copies, so editing the
            ' returned dictionary does not update the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                ' Add new data items.
                _items.Add("ImportMapSourceID", _importMapSourceID)
                _items.Add("ImportEntityID", _importEntityID)
                _items.Add("SourceGroupID", _sourceGroupID)
                _items.Add("SalesItemGroupID", _salesItemGroupID)

            End If

            Return _items
        End Get
    End Property

#End Region

#Region "Empty property"
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As CustomIDMappedImportMapSourceSalesItemGroup

    ''' <summary>
    ''' Creates new empty object, used for passing in empty object as parameter of method
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As CustomIDMappedImportMapSourceSalesItemGroup
        Get
            ' This is a shared mutable instance, and changing it affects every caller of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New CustomIDMappedImportMapSourceSalesItemGroup
                With emptyInstance
                    .ImportMapSourceID = System.Int64.MinValue
                    .ImportEntityID = System.Int64.MinValue
                    .SourceGroupID = String.Empty
                    .SalesItemGroupID = System.Int64.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "Property Information"
    ''' <summary>
    ''' Gets generated property information (ReaderPropertyInformation Method returns {Name, Format, Lookup Entity Type, Lookup Name Property}
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim result As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As System.Type = GetType(CustomIDMappedImportMapSourceSalesItemGroup)
        ' These strings must match the property names exactly; on a mismatch GetProperty returns
        ' Nothing.
        result.Add(t.GetProperty("ImportMapSourceID"))
        result.Add(t.GetProperty("ImportEntityID"))
        result.Add(t.GetProperty("SourceGroupID"))
        result.Add(t.GetProperty("SalesItemGroupID"))
        Return result
    End Function
    ''' <summary>
    ''' Gets generated property information (PropertyInformation Method returns BusinessObjectPropertyInfoCollection)
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region


#Region "Private Fields"
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
     Private _importMapSourceID As Long

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
     Private _importEntityID As Long

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
     Private _sourceGroupID As String

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
     Private _salesItemGroupID As Long

#End Region


End Class
#End Region

#End Region

' Holds one row of a POS item mapping import (store, POS type, item code, poll code, the resolved
' IDs and two existing-mapping flags) and builds it from field values, a data reader, a dictionary
' or another instance. The field-by-field constructors write the backing fields directly. The copy
' constructor and the Empty instance go through the property setters instead. Each setter assigns
' only when the value really changes, then discards the cached Items dictionary and raises
' OnPropertyChanged, so Items is rebuilt from the current fields on its next read.
' PropertyInformation, Items, the reader columns and the dictionary keys all use the same eleven
' property names.
Imports RENVATEC.Utilities

Partial Public Class POSItemMappingImport
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Class Member Declarations "
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _storeNumber As String

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _pOSType As String

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _itemCode As String

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _pOLLCode As String

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _pollCodeID As Long

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _entityID As Long?

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _salesItemID As Long?

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _itemDescription As String

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _pOSTypeID As Integer?

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _pOLLCodeMappingExist As Boolean

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _pOLLCodeIDMappingExist As Boolean

    ''' <summary>
    ''' Lazily built name-to-value snapshot behind Items. Nothing means it must be rebuilt, and
    ''' every property setter resets it to Nothing when it changes a value.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Leaves strings Nothing, PollCodeID 0, the nullable IDs empty and both flags False. Empty
    ''' starts from these and then sets its own defaults.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New( _
    ByVal storeNumber As String, _
    ByVal pOSType As String, _
    ByVal itemCode As String, _
    ByVal pOLLCode As String, _
    ByVal pollCodeID As Long, _
    ByVal entityID As Long?, _
    ByVal salesItemID As Long?, _
    ByVal itemDescription As String, _
    ByVal pOSTypeID As Integer?, _
    ByVal pOLLCodeMappingExist As Boolean, _
    ByVal pOLLCodeIDMappingExist As Boolean _
    )
        ' Fields are written directly, so no PropertyChanged is raised and Items stays unbuilt
        ' until its first read.
        MyBase.New()

        _storeNumber = storeNumber

        _pOSType = pOSType

        _itemCode = itemCode

        _pOLLCode = pOLLCode

        _pollCodeID = pollCodeID

        _entityID = entityID

        _salesItemID = salesItemID

        _itemDescription = itemDescription

        _pOSTypeID = pOSTypeID

        _pOLLCodeMappingExist = pOLLCodeMappingExist

        _pOLLCodeIDMappingExist = pOLLCodeIDMappingExist

    End Sub

    ''' <summary>
    ''' Reads the named columns of the record the reader currently exposes. With closeAfterRead left
    ''' at True the reader is closed afterwards, so a caller walking several rows with one reader
    ''' must pass False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()

        ' The last argument is the fallback for that column: Nothing for strings and nullable IDs,
        ' Long.MinValue for PollCodeID, False for the flags.
        _storeNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)

        _pOSType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "POSType", Nothing)

        _itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)

        _pOLLCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "POLLCode", Nothing)

        _pollCodeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "PollCodeID", Long.MinValue)

        _entityID = MxDataUtility.TryGetValueFromReader(Of Long?)(reader, "EntityID", Nothing)

        _salesItemID = MxDataUtility.TryGetValueFromReader(Of Long?)(reader, "SalesItemID", Nothing)

        _itemDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemDescription", Nothing)

        _pOSTypeID = MxDataUtility.TryGetValueFromReader(Of Integer?)(reader, "POSTypeID", Nothing)

        _pOLLCodeMappingExist = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "POLLCodeMappingExist", False)

        _pOLLCodeIDMappingExist = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "POLLCodeIDMappingExist", False)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New( _
    ByVal dictionary As IDictionary _
    )
        MyBase.New()

        ' Unlike the reader constructor, string fallbacks here are String.Empty rather than
        ' Nothing. The IsNullOrEmpty checks in Validate treat both the same, but Items and the
        ' setters' change tests do not.
        _storeNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)

        _pOSType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "POSType", String.Empty)

        _itemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)

        _pOLLCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "POLLCode", String.Empty)

        _pollCodeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "PollCodeID", Long.MinValue)

        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long?)(dictionary, "EntityID", Nothing)

        _salesItemID = MxDataUtility.TryGetValueFromDictionary(Of Long?)(dictionary, "SalesItemID", Nothing)

        _itemDescription = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemDescription", String.Empty)

        _pOSTypeID = MxDataUtility.TryGetValueFromDictionary(Of Integer?)(dictionary, "POSTypeID", Nothing)

        _pOLLCodeMappingExist = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "POLLCodeMappingExist", False)

        _pOLLCodeIDMappingExist = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "POLLCodeIDMappingExist", False)

    End Sub

    ''' <summary>
    ''' Copies through the setters, so each value that differs from a new instance's defaults raises
    ''' OnPropertyChanged. For example, StoreNumber "12" fires a change, while a PollCodeID of 0 or
    ''' a False flag does not. source must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal source As POSItemMappingImport)
        MyBase.New()
        StoreNumber = source.StoreNumber

        POSType = source.POSType

        ItemCode = source.ItemCode

        POLLCode = source.POLLCode

        PollCodeID = source.PollCodeID

        EntityID = source.EntityID

        SalesItemID = source.SalesItemID

        ItemDescription = source.ItemDescription

        POSTypeID = source.POSTypeID

        POLLCodeMappingExist = source.POLLCodeMappingExist

        POLLCodeIDMappingExist = source.POLLCodeIDMappingExist

    End Sub

#End Region

#Region " Public Properties "
    ''' <summary>
    ''' XmlIgnore keeps this derived view out of XML serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter clears _items. Values are boxed at build time,
            ' so a nullable field without a value appears as Nothing.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)

                ' Keys are the property names, which are also the keys the dictionary constructor
                ' looks up.
                _items.Add("StoreNumber", _storeNumber)

                _items.Add("POSType", _pOSType)

                _items.Add("ItemCode", _itemCode)

                _items.Add("POLLCode", _pOLLCode)

                _items.Add("PollCodeID", _pollCodeID)

                _items.Add("EntityID", _entityID)

                _items.Add("SalesItemID", _salesItemID)

                _items.Add("ItemDescription", _itemDescription)

                _items.Add("POSTypeID", _pOSTypeID)

                _items.Add("POLLCodeMappingExist", _pOLLCodeMappingExist)

                _items.Add("POLLCodeIDMappingExist", _pOLLCodeIDMappingExist)

            End If
            Return _items
        End Get
    End Property
#End Region


    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, giving three cases: Nothing to a value, a value
            ' to a different value, and a value to Nothing. The first case short-circuits, so
            ' Equals is never called on a Nothing field. Equals is ordinal and case-sensitive:
            ' "abc" replacing "ABC" counts as a change, while assigning the same string raises
            ' nothing.
            If _storeNumber Is Nothing AndAlso value IsNot Nothing OrElse _
               value IsNot Nothing AndAlso Not _storeNumber.Equals(value) OrElse _
               value Is Nothing AndAlso _storeNumber IsNot Nothing Then

                _storeNumber = value
                ' Clearing the cache before raising the event means handlers that read Items see
                ' the new value.
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    Public Overridable Property POSType() As String
        Get
            Return _pOSType
        End Get
        Set(ByVal value As String)
            ' Same null-aware change test as StoreNumber.
            If _pOSType Is Nothing AndAlso value IsNot Nothing OrElse _
               value IsNot Nothing AndAlso Not _pOSType.Equals(value) OrElse _
               value Is Nothing AndAlso _pOSType IsNot Nothing Then

                _pOSType = value
                _items = Nothing
                OnPropertyChanged("POSType")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' Same null-aware change test as StoreNumber.
            If _itemCode Is Nothing AndAlso value IsNot Nothing OrElse _
               value IsNot Nothing AndAlso Not _itemCode.Equals(value) OrElse _
               value Is Nothing AndAlso _itemCode IsNot Nothing Then

                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property POLLCode() As String
        Get
            Return _pOLLCode
        End Get
        Set(ByVal value As String)
            ' Same null-aware change test as StoreNumber.
            If _pOLLCode Is Nothing AndAlso value IsNot Nothing OrElse _
               value IsNot Nothing AndAlso Not _pOLLCode.Equals(value) OrElse _
               value Is Nothing AndAlso _pOLLCode IsNot Nothing Then

                _pOLLCode = value
                _items = Nothing
                OnPropertyChanged("POLLCode")
            End If
        End Set
    End Property

    Public Overridable Property PollCodeID() As Long
        Get
            Return _pollCodeID
        End Get
        Set(ByVal value As Long)
            ' A boxed Long is never Nothing, so only the middle clause can be true and the setter
            ' acts exactly when the value differs. For example, 0 to 5 updates and raises an
            ' event, while 5 to 5 does nothing.
            If CObj(_pollCodeID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               CObj(value) IsNot Nothing AndAlso Not _pollCodeID.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso CObj(_pollCodeID) IsNot Nothing Then

                _pollCodeID = value
                _items = Nothing
                OnPropertyChanged("PollCodeID")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Long?
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long?)
            ' Covers value to empty, empty to value, and value to a different value. When both are
            ' empty no clause holds and nothing is raised. The lifted <> in the third clause is
            ' reached only with a non-empty value, because an empty one is caught by the first
            ' clause.
            If _entityID.HasValue AndAlso Not value.HasValue OrElse _
           Not _entityID.HasValue AndAlso value.HasValue OrElse _
            _entityID.HasValue AndAlso _entityID.Value <> value Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property SalesItemID() As Long?
        Get
            Return _salesItemID
        End Get
        Set(ByVal value As Long?)
            ' Same nullable change test as EntityID.
            If _salesItemID.HasValue AndAlso Not value.HasValue OrElse _
           Not _salesItemID.HasValue AndAlso value.HasValue OrElse _
            _salesItemID.HasValue AndAlso _salesItemID.Value <> value Then
                _salesItemID = value
                _items = Nothing
                OnPropertyChanged("SalesItemID")
            End If
        End Set
    End Property

    Public Overridable Property ItemDescription() As String
        Get
            Return _itemDescription
        End Get
        Set(ByVal value As String)
            ' Same null-aware change test as StoreNumber.
            If _itemDescription Is Nothing AndAlso value IsNot Nothing OrElse _
               value IsNot Nothing AndAlso Not _itemDescription.Equals(value) OrElse _
               value Is Nothing AndAlso _itemDescription IsNot Nothing Then

                _itemDescription = value
                _items = Nothing
                OnPropertyChanged("ItemDescription")
            End If
        End Set
    End Property

    Public Overridable Property POSTypeID() As Integer?
        Get
            Return _pOSTypeID
        End Get
        Set(ByVal value As Integer?)
            ' Same nullable change test as EntityID.
            If _pOSTypeID.HasValue AndAlso Not value.HasValue OrElse _
           Not _pOSTypeID.HasValue AndAlso value.HasValue OrElse _
            _pOSTypeID.HasValue AndAlso _pOSTypeID.Value <> value Then
                _pOSTypeID = value
                _items = Nothing
                OnPropertyChanged("POSTypeID")
            End If
        End Set
    End Property

    Public Overridable Property POLLCodeMappingExist() As Boolean
        Get
            Return _pOLLCodeMappingExist
        End Get
        Set(ByVal value As Boolean)
            ' As with PollCodeID, boxing never yields Nothing, so this raises only when the flag
            ' flips between True and False.
            If CObj(_pOLLCodeMappingExist) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               CObj(value) IsNot Nothing AndAlso Not _pOLLCodeMappingExist.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso CObj(_pOLLCodeMappingExist) IsNot Nothing Then

                _pOLLCodeMappingExist = value
                _items = Nothing
                OnPropertyChanged("POLLCodeMappingExist")
            End If
        End Set
    End Property

    Public Overridable Property POLLCodeIDMappingExist() As Boolean
        Get
            Return _pOLLCodeIDMappingExist
        End Get
        Set(ByVal value As Boolean)
            ' Same flip-only change test as POLLCodeMappingExist.
            If CObj(_pOLLCodeIDMappingExist) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               CObj(value) IsNot Nothing AndAlso Not _pOLLCodeIDMappingExist.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso CObj(_pOLLCodeIDMappingExist) IsNot Nothing Then

                _pOLLCodeIDMappingExist = value
                _items = Nothing
                OnPropertyChanged("POLLCodeIDMappingExist")
            End If
        End Set
    End Property


#Region "shared fields"
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As POSItemMappingImport
    ''' <summary>
    ''' Lazily created shared default instance that every caller receives. It is built through the
    ''' setters, so PollCodeID moves from 0 to Long.MinValue and the strings from Nothing to
    ''' String.Empty. EntityID, SalesItemID, POSTypeID and both flags already match their targets
    ''' and raise nothing.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As POSItemMappingImport
        Get
            If _empty Is Nothing Then
                _empty = New POSItemMappingImport
                With _empty

                    .StoreNumber = String.Empty

                    .POSType = String.Empty

                    .ItemCode = String.Empty

                    .POLLCode = String.Empty

                    .PollCodeID = Long.MinValue

                    .EntityID = Nothing

                    .SalesItemID = Nothing

                    .ItemDescription = String.Empty

                    .POSTypeID = Nothing

                    .POLLCodeMappingExist = False

                    .POLLCodeIDMappingExist = False
                End With
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "property information"
    ''' <summary>
    ''' Builds a new collection on every call by reflecting over the properties by name. Validate
    ''' reads the POSType entry from it. Renaming a property without updating its string here makes
    ''' GetProperty return Nothing for that name.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim properties As RENVATEC.Utilities.PropertyInfoCollection = New RENVATEC.Utilities.PropertyInfoCollection

        Dim objectType As System.Type = GetType(POSItemMappingImport)

        properties.Add(objectType.GetProperty("StoreNumber"))

        properties.Add(objectType.GetProperty("POSType"))

        properties.Add(objectType.GetProperty("ItemCode"))

        properties.Add(objectType.GetProperty("POLLCode"))

        properties.Add(objectType.GetProperty("PollCodeID"))

        properties.Add(objectType.GetProperty("EntityID"))

        properties.Add(objectType.GetProperty("SalesItemID"))

        properties.Add(objectType.GetProperty("ItemDescription"))

        properties.Add(objectType.GetProperty("POSTypeID"))

        properties.Add(objectType.GetProperty("POLLCodeMappingExist"))

        properties.Add(objectType.GetProperty("POLLCodeIDMappingExist"))

        Return properties
    End Function

    ''' <summary>
    ''' The reader columns carry the same names as the properties, so the reader set is the full
    ''' property set.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return POSItemMappingImport.PropertyInformation
    End Function
#End Region

End Class

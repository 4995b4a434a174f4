' Holds one review-log record of five values (two dates and three Long ids), plus list and
' keyed-collection wrappers that load these records and several loyalty-scheme record types row by
' row from an IDataReader. A record can be built from a reader row, from an IDictionary, from
' another instance or from plain values. It gives its values back as a name-to-value dictionary
' that is built on first use and dropped by every property setter. Each list and collection reader
' constructor passes False to every row constructor so that only its own loop decides when the
' reader closes. The keyed collections index elements by their Key property and add a
' duplicate-skipping AddRange, a default-returning TryGetValue and in-place replacement. Option
' Strict Off allows implicit narrowing conversions and late binding throughout the file.
Option Strict Off

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

#Region "ReviewLogClass"
''' <summary>
''' The five backing fields hold all state. Only the property setters clear the Items cache, so any
''' new code that writes a field directly after construction must also reset _items.
''' </summary>
<Serializable()> _
    Public Class ReviewLogClass
    Inherits MxBusinessObject
    ''' <summary>
    ''' Cache of the values keyed by property name. It is created on the first read of Items and set
    ''' back to Nothing by every setter, so the next read rebuilds it from the current fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#Region "Constructors"

    ''' <summary>
    ''' Leaves every field at its .NET default (DateTime.MinValue and 0); Empty assigns its sentinel
    ''' values explicitly instead of relying on these.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns the backing fields directly, bypassing the setters; _items is still Nothing at this
    ''' point, so there is no cache to clear.
    ''' </summary>
    Public Sub New(ByVal lastReviewDate As DateTime, ByVal customerInformationID As Long, ByVal newLoyaltySchemeID As Long, ByVal newLoyaltySchemeLevelID As Long, _
     ByVal dateJoined As DateTime)

        _lastReviewDate = lastReviewDate
        _customerInformationID = customerInformationID
        _newLoyaltySchemeID = newLoyaltySchemeID
        _newLoyaltySchemeLevelID = newLoyaltySchemeLevelID
        _dateJoined = dateJoined

    End Sub
    ''' <summary>
    ''' Reads the reader's current row, so the caller must already have advanced it with Read. Each
    ''' call's last argument is the same value Empty uses for that field. With the default
    ''' closeAfterRead True the reader is closed after this single row, so loops over many rows,
    ''' like ReviewLogClassList's, pass False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        _lastReviewDate = MxDataUtility.TryGetValueFromReader(reader, "LastReviewDate", MxConstants.DATETIME_NULL)
        _customerInformationID = MxDataUtility.TryGetValueFromReader(reader, "CustomerInformationID", Long.MinValue)
        _newLoyaltySchemeID = MxDataUtility.TryGetValueFromReader(reader, "NewLoyaltySchemeID", Long.MinValue)
        _newLoyaltySchemeLevelID = MxDataUtility.TryGetValueFromReader(reader, "NewLoyaltySchemeLevelID", Long.MinValue)
        _dateJoined = MxDataUtility.TryGetValueFromReader(reader, "DateJoined", MxConstants.DATETIME_NULL)
        ' make sure we close the reader
        If (closeAfterRead) Then
            reader.Close()
        End If

    End Sub
    ''' <summary>
    ''' Asks for the same five key names that Items writes, so a dictionary taken from another
    ''' instance's Items carries every key this constructor looks up.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _lastReviewDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "LastReviewDate", MxConstants.DATETIME_NULL)
        _customerInformationID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerInformationID", Long.MinValue)
        _newLoyaltySchemeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "NewLoyaltySchemeID", Long.MinValue)
        _newLoyaltySchemeLevelID = MxDataUtility.TryGetValueFromDictionary(dictionary, "NewLoyaltySchemeLevelID", Long.MinValue)
        _dateJoined = MxDataUtility.TryGetValueFromDictionary(dictionary, "DateJoined", MxConstants.DATETIME_NULL)

    End Sub
    ''' <summary>
    ''' Copies through the public properties, so overrides in a derived class take part and each
    ''' setter leaves the new instance with its own, not yet built, Items cache. A Nothing source
    ''' fails at the first property read.
    ''' </summary>
    Public Sub New(ByVal source As ReviewLogClass)

        LastReviewDate = source.LastReviewDate
        CustomerInformationID = source.CustomerInformationID
        NewLoyaltySchemeID = source.NewLoyaltySchemeID
        NewLoyaltySchemeLevelID = source.NewLoyaltySchemeLevelID
        DateJoined = source.DateJoined

    End Sub

#End Region


#Region "Public Properties"
    ''' <summary>
    ''' Every setter in this region follows one pattern: store the value, then drop the Items cache.
    ''' </summary>
    Public Overridable Property LastReviewDate() As DateTime
        Get
            Return _lastReviewDate
        End Get
        Set(ByVal value As DateTime)
            _lastReviewDate = value
            ' Without this reset Items would keep returning the value captured when it was first
            ' read.
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Hidden from debugger variable windows so each value appears once, under its property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastReviewDate As DateTime
    Public Overridable Property CustomerInformationID() As Long
        Get
            Return _customerInformationID
        End Get
        Set(ByVal value As Long)
            _customerInformationID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerInformationID As Long
    Public Overridable Property NewLoyaltySchemeID() As Long
        Get
            Return _newLoyaltySchemeID
        End Get
        Set(ByVal value As Long)
            _newLoyaltySchemeID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _newLoyaltySchemeID As Long
    Public Overridable Property NewLoyaltySchemeLevelID() As Long
        Get
            Return _newLoyaltySchemeLevelID
        End Get
        Set(ByVal value As Long)
            _newLoyaltySchemeLevelID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _newLoyaltySchemeLevelID As Long
    Public Overridable Property DateJoined() As DateTime
        Get
            Return _dateJoined
        End Get
        Set(ByVal value As DateTime)
            _dateJoined = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateJoined As DateTime
    ''' <summary>
    ''' XmlIgnore keeps this derived view out of XML output, since the five properties already carry
    ''' the same values.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get

            ' Builds the dictionary only when no cached copy exists. Example: read Items, set
            ' CustomerInformationID = 42, then read Items again; the setter cleared the cache, so
            ' the second read builds a fresh dictionary holding 42.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)()
                ' Names and order match PropertyInformation. Dictionary.Add throws on a repeated
                ' key, so each name can appear only once here.
                _items.Add("LastReviewDate", _lastReviewDate)
                _items.Add("CustomerInformationID", _customerInformationID)
                _items.Add("NewLoyaltySchemeID", _newLoyaltySchemeID)
                _items.Add("NewLoyaltySchemeLevelID", _newLoyaltySchemeLevelID)
                _items.Add("DateJoined", _dateJoined)
            End If
            ' The cached instance itself is returned, so changes a caller makes to it stay visible
            ' through Items until the next setter call.
            Return _items

        End Get
    End Property

    ''' <summary>
    ''' Shared sentinel instance, created on the first access of Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ReviewLogClass

    ''' <summary>
    ''' Every call after the first returns the same object, so assigning to its properties changes
    ''' what all later callers of Empty see.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ReviewLogClass
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ReviewLogClass()
                With emptyInstance
                    ' Goes through the setters: Long.MinValue for every id and
                    ' MxConstants.DATETIME_NULL for both dates, matching the last arguments used
                    ' by the reader and dictionary constructors.
                    .LastReviewDate = MxConstants.DATETIME_NULL
                    .CustomerInformationID = Long.MinValue
                    .NewLoyaltySchemeID = Long.MinValue
                    .NewLoyaltySchemeLevelID = Long.MinValue
                    .DateJoined = MxConstants.DATETIME_NULL
                End With
                ' Assigned only after all five values are set, so the shared field is never seen
                ' holding a half-filled instance within this call.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


#End Region

#Region "Publicly Shared Functions"
    ''' <summary>
    ''' Builds a new collection on every call, with the five properties in the same order as Items.
    ''' Type.GetProperty returns Nothing for a name it cannot find, so renaming a property without
    ''' updating its string here adds Nothing to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfos As New PropertyInfoCollection()
        Dim type As Type = GetType(ReviewLogClass)
        propertyInfos.Add(type.GetProperty("LastReviewDate")) 'LastReviewDate
        propertyInfos.Add(type.GetProperty("CustomerInformationID")) 'CustomerInformationID
        propertyInfos.Add(type.GetProperty("NewLoyaltySchemeID")) 'NewLoyaltySchemeID
        propertyInfos.Add(type.GetProperty("NewLoyaltySchemeLevelID")) 'NewLoyaltySchemeLevelID
        propertyInfos.Add(type.GetProperty("DateJoined")) 'DateJoined

        Return propertyInfos
    End Function


    ''' <summary>
    ''' Returns the same set as PropertyInformation; CreateReader on ReviewLogClassList passes this
    ''' set to MxBusinessObjectDataReader.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
#End Region

#Region "ReviewLogClassList"
''' <summary>
''' A plain List(Of ReviewLogClass), so it allows duplicates and Nothing elements, unlike the keyed
''' collections further down.
''' </summary>
<Serializable()> _
Public Class ReviewLogClassList
    Inherits List(Of ReviewLogClass)

#Region "Constructors"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Consumes every remaining row, creating one ReviewLogClass per row, starting from wherever
    ''' the reader currently stands.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read
                ' False stops the row constructor from closing the reader after the first row,
                ' which would cut the loop off after one record.
                Me.Add(New ReviewLogClass(reader, False))
            End While
        Finally
            ' make sure we close the reader
            If Not reader.IsClosed Then
                ' The Finally block also runs when a row constructor throws, so with
                ' closeAfterRead True the reader is closed on failure as well. With False the
                ' caller keeps the reader and must close it.
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns a new list holding the same element references, typed as the base MxBusinessObject.
    ''' Adding to or removing from that list leaves this one unchanged, but edits to an element show
    ''' in both.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Passes this list and ReviewLogClass.ReaderPropertyInformation to MxBusinessObjectDataReader.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ReviewLogClass)
        Return New MxBusinessObjectDataReader(Of ReviewLogClass)(Me, ReviewLogClass.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Creates a new ReviewLogClass for each element through the copy constructor. All five values
    ''' are value types, so changing a copy never alters the original elements.
    ''' </summary>
    Public Function Copy() As ReviewLogClassList

        Dim newList As New ReviewLogClassList()

        For Each i As ReviewLogClass In Me
            newList.Add(New ReviewLogClass(i))
        Next

        Return newList

    End Function

#End Region

End Class

#End Region
''' <summary>
''' Uses the same reading, conversion and copy pattern as ReviewLogClassList, for
''' LoyaltySchemeExceptionCategoryDescription elements.
''' </summary>
<SerializableAttribute()> _
Public Class LoyaltySchemeExceptionCategoryDescriptionList
    Inherits List(Of LoyaltySchemeExceptionCategoryDescription)

#Region "Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Each row goes to the element constructor with False, so only this constructor decides
    ''' whether the reader is closed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read
                Me.Add(New LoyaltySchemeExceptionCategoryDescription(reader, False))
            End While
        Finally
            ' make sure we close the reader
            If Not reader.IsClosed Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Holds the same references as this list, typed as MxBusinessObject.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
    ''' <summary>
    ''' The property set comes from
    ''' LoyaltySchemeExceptionCategoryDescription.ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltySchemeExceptionCategoryDescription)
        Return New MxBusinessObjectDataReader(Of LoyaltySchemeExceptionCategoryDescription)(Me, LoyaltySchemeExceptionCategoryDescription.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each element is rebuilt through its own copy constructor; how deep that copy goes depends on
    ''' LoyaltySchemeExceptionCategoryDescription.
    ''' </summary>
    Public Function Copy() As LoyaltySchemeExceptionCategoryDescriptionList

        Dim newList As New LoyaltySchemeExceptionCategoryDescriptionList()

        For Each i As LoyaltySchemeExceptionCategoryDescription In Me
            newList.Add(New LoyaltySchemeExceptionCategoryDescription(i))
        Next

        Return newList

    End Function
End Class


#Region "LoyaltySchemeExceptionCategoryDescriptionCollection"

''' <summary>
''' Keyed by the Long returned from each element's Key. KeyedCollection keeps a key-to-element
''' lookup alongside the ordered items, and Add throws ArgumentException when an element with an
''' equal key is already present.
''' </summary>
<Serializable()> _
Public Class LoyaltySchemeExceptionCategoryDescriptionCollection
    Inherits KeyedCollection(Of Long, LoyaltySchemeExceptionCategoryDescription)

#Region "Overrides"

    ''' <summary>
    ''' The key is read when an element is added or replaced. Changing an element's Key afterwards
    ''' does not move it in the lookup.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As LoyaltySchemeExceptionCategoryDescription) As Long
        Return item.Key
    End Function
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Unlike the list form, two rows with the same Key make Add throw partway through. The Finally
    ''' block still closes the reader when closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read
                Me.Add(New LoyaltySchemeExceptionCategoryDescription(reader, False))
            End While
        Finally
            ' make sure we close the reader
            If Not reader.IsClosed Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "Public Properties"

    Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltySchemeExceptionCategoryDescription)
        Return New MxBusinessObjectDataReader(Of LoyaltySchemeExceptionCategoryDescription)(Me, LoyaltySchemeExceptionCategoryDescription.ReaderPropertyInformation)
    End Function

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Adds only elements whose Key is not yet present, so nothing here throws on duplicates.
    ''' Example: the collection holds key 5 and rangeToAdd has keys 5, 7, 7; only the first element
    ''' with key 7 is added.
    ''' </summary>
    Public Overloads Sub AddRange(ByVal rangeToAdd As IList(Of LoyaltySchemeExceptionCategoryDescription))

        For Each new_item As LoyaltySchemeExceptionCategoryDescription In rangeToAdd
            ' new_item.Key is a Long, so this Contains call is the key lookup, not the
            ' element-based Contains.
            If Not Me.Contains(new_item.Key) Then
                Me.Add(new_item)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns its result through ByRef instead of a Boolean: value receives the element for key,
    ''' or defaultValue (Nothing unless given) when the key is absent.
    ''' </summary>
    Public Overloads Sub TryGetValue(ByVal key As Long, ByRef value As LoyaltySchemeExceptionCategoryDescription, Optional ByVal defaultValue As LoyaltySchemeExceptionCategoryDescription = Nothing)

        If Me.Contains(key) Then
            ' key is typed Long, so Me(key) selects the keyed indexer; an Integer argument would
            ' select the positional Item(Integer) instead.
            value = Me(key)
        Else
            value = defaultValue
        End If

    End Sub

    ''' <summary>
    ''' SetItem replaces the element at index and updates the key lookup for it. An index outside 0
    ''' to Count - 1 throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub ChangeItem(ByVal index As Integer, ByVal item As LoyaltySchemeExceptionCategoryDescription)
        MyBase.SetItem(index, item)
    End Sub
    ''' <summary>
    ''' Finds the position with IndexOf, which uses the element type's equality, and writes the item
    ''' back there. When no element matches, IndexOf gives -1 and SetItem throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub ChangeItem(ByVal item As LoyaltySchemeExceptionCategoryDescription)
        Dim index As Integer = Me.Items.IndexOf(item)
        MyBase.SetItem(index, item)
    End Sub

    ''' <summary>
    ''' Elements come from each element's copy constructor and are added in the current order.
    ''' </summary>
    Public Function Copy() As LoyaltySchemeExceptionCategoryDescriptionCollection
        Dim newCollection As New LoyaltySchemeExceptionCategoryDescriptionCollection()
        For Each i As LoyaltySchemeExceptionCategoryDescription In Me
            newCollection.Add(New LoyaltySchemeExceptionCategoryDescription(i))
        Next
        Return newCollection
    End Function

#End Region

End Class

#End Region

''' <summary>
''' Reader, ToBusinessObjectList, CreateReader and Copy work as in ReviewLogClassList, with
''' LoyaltySchemeFlag elements.
''' </summary>
<SerializableAttribute()> _
Public Class LoyaltySchemeFlagList
    Inherits List(Of LoyaltySchemeFlag)

#Region "Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reading starts at the reader's current position and runs until Read returns False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read
                ' False keeps each element constructor from closing the shared reader.
                Me.Add(New LoyaltySchemeFlag(reader, False))
            End While
        Finally
            ' make sure we close the reader
            If Not reader.IsClosed Then
                ' Checked only after IsClosed is False, so a reader that is already closed is left
                ' alone.
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' A new list of the same element references, typed as MxBusinessObject.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltySchemeFlag)
        Return New MxBusinessObjectDataReader(Of LoyaltySchemeFlag)(Me, LoyaltySchemeFlag.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' One new LoyaltySchemeFlag per element, built by its copy constructor.
    ''' </summary>
    Public Function Copy() As LoyaltySchemeFlagList

        Dim newList As New LoyaltySchemeFlagList()

        For Each i As LoyaltySchemeFlag In Me
            newList.Add(New LoyaltySchemeFlag(i))
        Next

        Return newList

    End Function
End Class

''' <summary>
''' List form for LoyaltySchemeLevelFlagClass elements, with no check for duplicate keys.
''' </summary>
<SerializableAttribute()> _
Public Class LoyaltySchemeLevelFlagClassList
    Inherits List(Of LoyaltySchemeLevelFlagClass)

#Region "Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Each remaining row becomes one element, in reader order.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read
                ' Passing False leaves closing to the Finally block below.
                Me.Add(New LoyaltySchemeLevelFlagClass(reader, False))
            End While
        Finally
            ' make sure we close the reader
            If Not reader.IsClosed Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltySchemeLevelFlagClass)
        ' Passes this list and LoyaltySchemeLevelFlagClass.ReaderPropertyInformation to
        ' MxBusinessObjectDataReader.
        Return New MxBusinessObjectDataReader(Of LoyaltySchemeLevelFlagClass)(Me, LoyaltySchemeLevelFlagClass.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' The new list is separate from this one; its elements come from the copy constructor of
    ''' LoyaltySchemeLevelFlagClass.
    ''' </summary>
    Public Function Copy() As LoyaltySchemeLevelFlagClassList

        Dim newList As New LoyaltySchemeLevelFlagClassList()

        For Each i As LoyaltySchemeLevelFlagClass In Me
            newList.Add(New LoyaltySchemeLevelFlagClass(i))
        Next

        Return newList

    End Function
End Class

''' <summary>
''' List form for LoyaltyRewardsSchemeEntityClass, used where duplicate keys may occur; the keyed
''' form below rejects them.
''' </summary>
<SerializableAttribute()> _
Public Class LoyaltyRewardsSchemeEntityClassList
    Inherits List(Of LoyaltyRewardsSchemeEntityClass)

#Region "Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Rows load in reader order; a row constructor exception still reaches the Finally block.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read
                Me.Add(New LoyaltyRewardsSchemeEntityClass(reader, False))
            End While
        Finally
            ' make sure we close the reader
            If Not reader.IsClosed Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltyRewardsSchemeEntityClass)
        Return New MxBusinessObjectDataReader(Of LoyaltyRewardsSchemeEntityClass)(Me, LoyaltyRewardsSchemeEntityClass.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' New list, one copy-constructed element per original, in the same order.
    ''' </summary>
    Public Function Copy() As LoyaltyRewardsSchemeEntityClassList

        Dim newList As New LoyaltyRewardsSchemeEntityClassList()

        For Each i As LoyaltyRewardsSchemeEntityClass In Me
            newList.Add(New LoyaltyRewardsSchemeEntityClass(i))
        Next

        Return newList

    End Function
End Class

#Region "LoyaltyRewardsSchemeEntityClassCollection"

''' <summary>
''' Keyed by the String from each element's Key. KeyedCollection's default String comparer is
''' case-sensitive, so keys differing only in letter case are different entries.
''' </summary>
<Serializable()> _
Public Class LoyaltyRewardsSchemeEntityClassCollection
    Inherits KeyedCollection(Of String, LoyaltyRewardsSchemeEntityClass)

#Region "Overrides"

    ''' <summary>
    ''' Read on every add and replacement to keep the key lookup in step.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As LoyaltyRewardsSchemeEntityClass) As String
        Return item.Key
    End Function
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' A second row whose Key equals an earlier row's makes Add throw ArgumentException, with the
    ''' reader still closed by Finally when requested.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read
                Me.Add(New LoyaltyRewardsSchemeEntityClass(reader, False))
            End While
        Finally
            ' make sure we close the reader
            If Not reader.IsClosed Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "Public Properties"

    Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltyRewardsSchemeEntityClass)
        Return New MxBusinessObjectDataReader(Of LoyaltyRewardsSchemeEntityClass)(Me, LoyaltyRewardsSchemeEntityClass.ReaderPropertyInformation)
    End Function

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Skips any element whose Key is already present, so the earliest element for a key wins,
    ''' including among duplicates within rangeToAdd itself.
    ''' </summary>
    Public Overloads Sub AddRange(ByVal rangeToAdd As IList(Of LoyaltyRewardsSchemeEntityClass))

        For Each new_item As LoyaltyRewardsSchemeEntityClass In rangeToAdd
            If Not Me.Contains(new_item.Key) Then
                Me.Add(new_item)
            End If
        Next

    End Sub

    ''' <summary>
    ''' A Nothing key makes Contains throw ArgumentNullException instead of returning defaultValue.
    ''' </summary>
    Public Overloads Sub TryGetValue(ByVal key As String, ByRef value As LoyaltyRewardsSchemeEntityClass, Optional ByVal defaultValue As LoyaltyRewardsSchemeEntityClass = Nothing)

        If Me.Contains(key) Then
            value = Me(key)
        Else
            value = defaultValue
        End If

    End Sub

    ''' <summary>
    ''' Replaces the element at index and re-keys the lookup for the new element.
    ''' </summary>
    Public Sub ChangeItem(ByVal index As Integer, ByVal item As LoyaltyRewardsSchemeEntityClass)
        MyBase.SetItem(index, item)
    End Sub
    ''' <summary>
    ''' Looks up the position by IndexOf; with no matching element, SetItem receives -1 and throws.
    ''' </summary>
    Public Sub ChangeItem(ByVal item As LoyaltyRewardsSchemeEntityClass)
        Dim index As Integer = Me.Items.IndexOf(item)
        MyBase.SetItem(index, item)
    End Sub

    ''' <summary>
    ''' Copies go into a fresh keyed collection in the current order.
    ''' </summary>
    Public Function Copy() As LoyaltyRewardsSchemeEntityClassCollection
        Dim newCollection As New LoyaltyRewardsSchemeEntityClassCollection()
        For Each i As LoyaltyRewardsSchemeEntityClass In Me
            newCollection.Add(New LoyaltyRewardsSchemeEntityClass(i))
        Next
        Return newCollection
    End Function

#End Region

End Class

#End Region

''' <summary>
''' List form for LoyaltyRewardsSchemeProductGroupClass elements, following the ReviewLogClassList
''' pattern.
''' </summary>
<SerializableAttribute()> _
Public Class LoyaltyRewardsSchemeProductGroupClassList
    Inherits List(Of LoyaltyRewardsSchemeProductGroupClass)

#Region "Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads to the end of the current result set, one element per row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read
                Me.Add(New LoyaltyRewardsSchemeProductGroupClass(reader, False))
            End While
        Finally
            ' make sure we close the reader
            If Not reader.IsClosed Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltyRewardsSchemeProductGroupClass)
        Return New MxBusinessObjectDataReader(Of LoyaltyRewardsSchemeProductGroupClass)(Me, LoyaltyRewardsSchemeProductGroupClass.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' New list, one copy-constructed element per original, in the same order.
    ''' </summary>
    Public Function Copy() As LoyaltyRewardsSchemeProductGroupClassList

        Dim newList As New LoyaltyRewardsSchemeProductGroupClassList()

        For Each i As LoyaltyRewardsSchemeProductGroupClass In Me
            newList.Add(New LoyaltyRewardsSchemeProductGroupClass(i))
        Next

        Return newList

    End Function
End Class

#Region "LoyaltyRewardsSchemeProductGroupClassCollection"

''' <summary>
''' Keyed by the String Key of each LoyaltyRewardsSchemeProductGroupClass, with the same duplicate
''' rules as the entity collection above.
''' </summary>
<Serializable()> _
Public Class LoyaltyRewardsSchemeProductGroupClassCollection
    Inherits KeyedCollection(Of String, LoyaltyRewardsSchemeProductGroupClass)

#Region "Overrides"

    ''' <summary>
    ''' Key lookups compare this value with the case-sensitive default String comparer.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As LoyaltyRewardsSchemeProductGroupClass) As String
        Return item.Key
    End Function
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Throws on a repeated Key from the reader; rows read before that point stay in the
    ''' collection.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read
                Me.Add(New LoyaltyRewardsSchemeProductGroupClass(reader, False))
            End While
        Finally
            ' make sure we close the reader
            If Not reader.IsClosed Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "Public Properties"

    Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltyRewardsSchemeProductGroupClass)
        Return New MxBusinessObjectDataReader(Of LoyaltyRewardsSchemeProductGroupClass)(Me, LoyaltyRewardsSchemeProductGroupClass.ReaderPropertyInformation)
    End Function

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Skips keys that are already present, so calling it twice with the same range adds nothing
    ''' the second time.
    ''' </summary>
    Public Overloads Sub AddRange(ByVal rangeToAdd As IList(Of LoyaltyRewardsSchemeProductGroupClass))

        For Each new_item As LoyaltyRewardsSchemeProductGroupClass In rangeToAdd
            If Not Me.Contains(new_item.Key) Then
                Me.Add(new_item)
            End If
        Next

    End Sub

    ''' <summary>
    ''' value is always assigned: the matching element, or defaultValue.
    ''' </summary>
    Public Overloads Sub TryGetValue(ByVal key As String, ByRef value As LoyaltyRewardsSchemeProductGroupClass, Optional ByVal defaultValue As LoyaltyRewardsSchemeProductGroupClass = Nothing)

        If Me.Contains(key) Then
            value = Me(key)
        Else
            value = defaultValue
        End If

    End Sub

    ''' <summary>
    ''' Overwrites the slot at index; an out-of-range index throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub ChangeItem(ByVal index As Integer, ByVal item As LoyaltyRewardsSchemeProductGroupClass)
        MyBase.SetItem(index, item)
    End Sub
    ''' <summary>
    ''' IndexOf relies on the element type's equality to locate item.
    ''' </summary>
    Public Sub ChangeItem(ByVal item As LoyaltyRewardsSchemeProductGroupClass)
        Dim index As Integer = Me.Items.IndexOf(item)
        MyBase.SetItem(index, item)
    End Sub

    ''' <summary>
    ''' Fresh collection filled in the current order through the element copy constructor.
    ''' </summary>
    Public Function Copy() As LoyaltyRewardsSchemeProductGroupClassCollection
        Dim newCollection As New LoyaltyRewardsSchemeProductGroupClassCollection()
        For Each i As LoyaltyRewardsSchemeProductGroupClass In Me
            newCollection.Add(New LoyaltyRewardsSchemeProductGroupClass(i))
        Next
        Return newCollection
    End Function

#End Region

End Class

#End Region

''' <summary>
''' List form for LoyaltyRewardsSchemeProductClass, following the ReviewLogClassList pattern.
''' </summary>
<SerializableAttribute()> _
Public Class LoyaltyRewardsSchemeProductClassList
    Inherits List(Of LoyaltyRewardsSchemeProductClass)

#Region "Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Each row is read into one element; closing is left to the Finally block.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read
                Me.Add(New LoyaltyRewardsSchemeProductClass(reader, False))
            End While
        Finally
            ' make sure we close the reader
            If Not reader.IsClosed Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltyRewardsSchemeProductClass)
        Return New MxBusinessObjectDataReader(Of LoyaltyRewardsSchemeProductClass)(Me, LoyaltyRewardsSchemeProductClass.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Returns an independent list whose elements come from the copy constructor of
    ''' LoyaltyRewardsSchemeProductClass.
    ''' </summary>
    Public Function Copy() As LoyaltyRewardsSchemeProductClassList

        Dim newList As New LoyaltyRewardsSchemeProductClassList()

        For Each i As LoyaltyRewardsSchemeProductClass In Me
            newList.Add(New LoyaltyRewardsSchemeProductClass(i))
        Next

        Return newList

    End Function
End Class

#Region "LoyaltyRewardsSchemeProductClassCollection"

''' <summary>
''' Keyed by the String Key of each LoyaltyRewardsSchemeProductClass; Add rejects a second element
''' with an equal key.
''' </summary>
<Serializable()> _
Public Class LoyaltyRewardsSchemeProductClassCollection
    Inherits KeyedCollection(Of String, LoyaltyRewardsSchemeProductClass)

#Region "Overrides"

    ''' <summary>
    ''' A later change to an element's Key is not reflected in the lookup.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As LoyaltyRewardsSchemeProductClass) As String
        Return item.Key
    End Function
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Duplicate keys among the rows make Add throw ArgumentException; Finally still closes the
    ''' reader when closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read
                Me.Add(New LoyaltyRewardsSchemeProductClass(reader, False))
            End While
        Finally
            ' make sure we close the reader
            If Not reader.IsClosed Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "Public Properties"

    Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltyRewardsSchemeProductClass)
        Return New MxBusinessObjectDataReader(Of LoyaltyRewardsSchemeProductClass)(Me, LoyaltyRewardsSchemeProductClass.ReaderPropertyInformation)
    End Function

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Adds in rangeToAdd order and ignores elements whose Key is already taken.
    ''' </summary>
    Public Overloads Sub AddRange(ByVal rangeToAdd As IList(Of LoyaltyRewardsSchemeProductClass))

        For Each new_item As LoyaltyRewardsSchemeProductClass In rangeToAdd
            If Not Me.Contains(new_item.Key) Then
                Me.Add(new_item)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Uses two lookups, Contains and then the indexer; a Nothing key throws ArgumentNullException.
    ''' </summary>
    Public Overloads Sub TryGetValue(ByVal key As String, ByRef value As LoyaltyRewardsSchemeProductClass, Optional ByVal defaultValue As LoyaltyRewardsSchemeProductClass = Nothing)

        If Me.Contains(key) Then
            value = Me(key)
        Else
            value = defaultValue
        End If

    End Sub

    ''' <summary>
    ''' SetItem replaces the element and its key entry together.
    ''' </summary>
    Public Sub ChangeItem(ByVal index As Integer, ByVal item As LoyaltyRewardsSchemeProductClass)
        MyBase.SetItem(index, item)
    End Sub
    ''' <summary>
    ''' Writes item back at the position IndexOf finds; -1 from IndexOf makes SetItem throw.
    ''' </summary>
    Public Sub ChangeItem(ByVal item As LoyaltyRewardsSchemeProductClass)
        Dim index As Integer = Me.Items.IndexOf(item)
        MyBase.SetItem(index, item)
    End Sub

    ''' <summary>
    ''' Fills a fresh keyed collection in the current order through the element copy constructor.
    ''' </summary>
    Public Function Copy() As LoyaltyRewardsSchemeProductClassCollection
        Dim newCollection As New LoyaltyRewardsSchemeProductClassCollection()
        For Each i As LoyaltyRewardsSchemeProductClass In Me
            newCollection.Add(New LoyaltyRewardsSchemeProductClass(i))
        Next
        Return newCollection
    End Function

#End Region

End Class

#End Region

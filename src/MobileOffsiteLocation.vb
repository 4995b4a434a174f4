' Models an offsite location record (two ids, store and location names, three address lines, city,
' county, state, zip and an active flag) as a serializable entity filled from arguments, from the
' current row of an IDataReader, or from a keyed dictionary. Each setter writes only when the
' value differs, then clears the cached Items dictionary and calls OnPropertyChanged, so Items is
' rebuilt from current fields on its next read. PropertyInformation and ReaderPropertyInformation
' list the same twelve properties in the order the reader constructor reads its columns, which
' lets a list of these objects be exposed again as a data reader. Empty returns one shared default
' instance.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports System.Xml.Serialization

<Serializable()>
Public Class MobileOffsiteLocation
    Inherits EntityBase

#Region "Constructors"

    ''' <summary>
    ''' Leaves both ids at 0, the strings at Nothing and Active at False.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Stores all twelve arguments directly, bypassing the setters, so no change notifications are
    ''' raised during construction.
    ''' </summary>
    Sub New(ByVal [id] As Long, ByVal [entityId] As Long, ByVal [storeName] As String, ByVal [locationName] As String, _
            ByVal [address1] As String, ByVal [address2] As String, ByVal [address3] As String, ByVal [city] As String, _
            ByVal [county] As String, ByVal [state] As String, ByVal [zip] As String, ByVal [active] As Boolean)
        _id = [id]
        _entityId = [entityId]
        _storeName = [storeName]
        _locationName = [locationName]
        _address1 = [address1]
        _address2 = [address2]
        _address3 = [address3]
        _city = [city]
        _county = [county]
        _state = [state]
        _zip = [zip]
        _active = [active]
    End Sub

    ''' <summary>
    ''' Closes the reader after this one row is read, so the reader cannot supply further rows
    ''' afterwards; use the two-argument overload with False to read several rows.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the row the reader is already positioned on and never calls Read itself, so the caller
    ''' must have called Read and received True first; the third argument of each call is the
    ''' fallback handed to DataHelper.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        _id = DataHelper.TryGetValueFromReader(Of Long)(reader, "Id", Long.MinValue)
        _entityId = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityId", Long.MinValue)
        ' String fallbacks are Nothing here but String.Empty in the dictionary constructor and in
        ' Empty, so the same absent value shows up as Nothing or as an empty string depending on
        ' where the object came from.
        _storeName = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreName", Nothing)
        _locationName = DataHelper.TryGetValueFromReader(Of String)(reader, "LocationName", Nothing)
        _address1 = DataHelper.TryGetValueFromReader(Of String)(reader, "Address1", Nothing)
        _address2 = DataHelper.TryGetValueFromReader(Of String)(reader, "Address2", Nothing)
        _address3 = DataHelper.TryGetValueFromReader(Of String)(reader, "Address3", Nothing)
        _city = DataHelper.TryGetValueFromReader(Of String)(reader, "City", Nothing)
        _county = DataHelper.TryGetValueFromReader(Of String)(reader, "County", Nothing)
        _state = DataHelper.TryGetValueFromReader(Of String)(reader, "State", Nothing)
        _zip = DataHelper.TryGetValueFromReader(Of String)(reader, "Zip", Nothing)
        _active = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Active", False)
        ' When closeAfterRead is False the reader stays open, which the list constructor relies on
        ' to build many objects from one reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reads the same twelve keys that Items writes, so a dictionary taken from Items can rebuild
    ''' an equivalent object here.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _id = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "Id", Long.MinValue)
        _entityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", Long.MinValue)
        _storeName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreName", String.Empty)
        _locationName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LocationName", String.Empty)
        _address1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Address1", String.Empty)
        _address2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Address2", String.Empty)
        _address3 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Address3", String.Empty)
        _city = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "City", String.Empty)
        _county = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "County", String.Empty)
        _state = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
        _zip = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Zip", String.Empty)
        _active = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Active", False)
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Lazily built name-to-value snapshot; every setter sets it back to Nothing so the next read
    ''' rebuilds it from the current fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Keys must stay identical to the names used in the dictionary constructor;
            ' Dictionary.Add throws on a duplicate key.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Id", _id)
                _items.Add("EntityId", _entityId)
                _items.Add("StoreName", _storeName)
                _items.Add("LocationName", _locationName)
                _items.Add("Address1", _address1)
                _items.Add("Address2", _address2)
                _items.Add("Address3", _address3)
                _items.Add("City", _city)
                _items.Add("County", _county)
                _items.Add("State", _state)
                _items.Add("Zip", _zip)
                _items.Add("Active", _active)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MobileOffsiteLocation
    ''' <summary>
    ''' Created once and shared; the field is assigned before its properties are filled, so the
    ''' setter calls below run on the cached object itself. Each string moving from Nothing to
    ''' String.Empty and each id moving from 0 to Long.MinValue raises a change, while Active stays
    ''' False and raises none.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As MobileOffsiteLocation
        Get
            If _empty Is Nothing Then
                _empty = New MobileOffsiteLocation
                With _empty
                    .Id = Long.MinValue
                    .EntityId = Long.MinValue
                    .StoreName = String.Empty
                    .LocationName = String.Empty
                    .Address1 = String.Empty
                    .Address2 = String.Empty
                    .Address3 = String.Empty
                    .City = String.Empty
                    .County = String.Empty
                    .State = String.Empty
                    .Zip = String.Empty
                    .Active = False
                End With
            End If
            Return _empty
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _id As Long
    Public Overridable Property Id() As Long
        Get
            Return _id
        End Get
        Set(ByVal value As Long)
            ' Boxing a Long never yields Nothing, so only Not _id.Equals(value) decides whether
            ' the value is stored and a notification raised.
            If ((CObj(_id) Is Nothing And Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _id.Equals(value)) _
                    OrElse (CObj(value) Is Nothing AndAlso Not CObj(_id) Is Nothing)) Then
                _id = value
                _items = Nothing
                OnPropertyChanged("Id")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityId As Long
    Public Overridable Property EntityId() As Long
        Get
            Return _entityId
        End Get
        Set(ByVal value As Long)
            ' Same rule as Id: setting EntityId to its current value does nothing.
            If ((CObj(_entityId) Is Nothing And Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _entityId.Equals(value)) _
                    OrElse (CObj(value) Is Nothing AndAlso Not CObj(_entityId) Is Nothing)) Then
                _entityId = value
                _items = Nothing
                OnPropertyChanged("EntityId")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeName As String
    Public Overridable Property StoreName() As String
        Get
            Return _storeName
        End Get
        Set(ByVal value As String)
            ' Example: Nothing to "" is a change via the first clause, "" to "" is not because
            ' Equals is true, and "A" to "a" is a change because String.Equals is case-sensitive.
            If ((_storeName Is Nothing And Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _storeName.Equals(value)) _
                    OrElse (value Is Nothing AndAlso Not _storeName Is Nothing)) Then
                _storeName = value
                _items = Nothing
                OnPropertyChanged("StoreName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _locationName As String
    Public Overridable Property LocationName() As String
        Get
            Return _locationName
        End Get
        Set(ByVal value As String)
            If ((_locationName Is Nothing And Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _locationName.Equals(value)) _
                    OrElse (value Is Nothing AndAlso Not _locationName Is Nothing)) Then
                _locationName = value
                _items = Nothing
                OnPropertyChanged("LocationName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _address1 As String
    Public Overridable Property Address1() As String
        Get
            Return _address1
        End Get
        Set(ByVal value As String)
            ' Same null-tolerant test as the other string setters, so clearing an address line
            ' from text to Nothing raises one notification and clearing it again raises none.
            If ((_address1 Is Nothing And Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _address1.Equals(value)) _
                    OrElse (value Is Nothing AndAlso Not _address1 Is Nothing)) Then
                _address1 = value
                _items = Nothing
                OnPropertyChanged("Address1")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _address2 As String
    Public Overridable Property Address2() As String
        Get
            Return _address2
        End Get
        Set(ByVal value As String)
            If ((_address2 Is Nothing And Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _address2.Equals(value)) _
                    OrElse (value Is Nothing AndAlso Not _address2 Is Nothing)) Then
                _address2 = value
                _items = Nothing
                OnPropertyChanged("Address2")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _address3 As String
    Public Overridable Property Address3() As String
        Get
            Return _address3
        End Get
        Set(ByVal value As String)
            If ((_address3 Is Nothing And Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _address3.Equals(value)) _
                    OrElse (value Is Nothing AndAlso Not _address3 Is Nothing)) Then
                _address3 = value
                _items = Nothing
                OnPropertyChanged("Address3")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _city As String
    Public Overridable Property City() As String
        Get
            Return _city
        End Get
        Set(ByVal value As String)
            If ((_city Is Nothing And Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _city.Equals(value)) _
                    OrElse (value Is Nothing AndAlso Not _city Is Nothing)) Then
                _city = value
                _items = Nothing
                OnPropertyChanged("City")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _county As String
    Public Overridable Property County() As String
        Get
            Return _county
        End Get
        Set(ByVal value As String)
            If ((_county Is Nothing And Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _county.Equals(value)) _
                    OrElse (value Is Nothing AndAlso Not _county Is Nothing)) Then
                _county = value
                _items = Nothing
                OnPropertyChanged("County")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _state As String
    Public Overridable Property State() As String
        Get
            Return _state
        End Get
        Set(ByVal value As String)
            If ((_state Is Nothing And Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _state.Equals(value)) _
                    OrElse (value Is Nothing AndAlso Not _state Is Nothing)) Then
                _state = value
                _items = Nothing
                OnPropertyChanged("State")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _zip As String
    Public Overridable Property Zip() As String
        Get
            Return _zip
        End Get
        Set(ByVal value As String)
            ' Zip is compared as text, so "01234" and "1234" count as different values.
            If ((_zip Is Nothing And Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _zip.Equals(value)) _
                    OrElse (value Is Nothing AndAlso Not _zip Is Nothing)) Then
                _zip = value
                _items = Nothing
                OnPropertyChanged("Zip")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _active As Boolean
    Public Overridable Property Active() As Boolean
        Get
            Return _active
        End Get
        Set(ByVal value As Boolean)
            ' A boxed Boolean is never Nothing, so only a real flip between True and False raises
            ' a change.
            If ((CObj(_active) Is Nothing And Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _active.Equals(value)) _
                    OrElse (CObj(value) Is Nothing AndAlso Not CObj(_active) Is Nothing)) Then
                _active = value
                _items = Nothing
                OnPropertyChanged("Active")
            End If
        End Set
    End Property

#End Region

#Region "PropertyInformation"

    ''' <summary>
    ''' The order matches the column reads in the reader constructor; the list's CreateReader hands
    ''' this collection to the business-object data reader, so editing names or order here changes
    ''' what that reader is given.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim mxPropertyInfoCollection As New RENVATEC.Utilities.PropertyInfoCollection
        Dim candidateType As Type = GetType(MobileOffsiteLocation)
        With mxPropertyInfoCollection
            .Add(candidateType.GetProperty("Id"))
            .Add(candidateType.GetProperty("EntityId"))
            .Add(candidateType.GetProperty("StoreName"))
            .Add(candidateType.GetProperty("LocationName"))
            .Add(candidateType.GetProperty("Address1"))
            .Add(candidateType.GetProperty("Address2"))
            .Add(candidateType.GetProperty("Address3"))
            .Add(candidateType.GetProperty("City"))
            .Add(candidateType.GetProperty("County"))
            .Add(candidateType.GetProperty("State"))
            .Add(candidateType.GetProperty("Zip"))
            .Add(candidateType.GetProperty("Active"))
        End With
        Return mxPropertyInfoCollection
    End Function

    ''' <summary>
    ''' Returns PropertyInformation unchanged, so reading and writing use one property list.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

' Holds one group map row of twelve values (IDs, codes, title, map field and bit, a work flag,
' description, security category, key and access level), built from direct arguments, the current
' row of a data reader, or a dictionary. Each setter stores a value, clears the cached Items
' dictionary and raises OnPropertyChanged only when the value differs. Numeric fields compare
' against their default. String fields check Nothing before calling Equals. For a missing string
' the reader constructor falls back to Nothing, while the dictionary constructor and the shared
' Empty instance use String.Empty. PropertyInformation lists the twelve properties in the order
' the list's CreateReader passes on.
#Region " Imports "

Imports System
Imports System.Collections.Generic
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports System.Data

#End Region

<Serializable()> _
Public Class GroupMap
    Inherits EntityBase

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Sets the fields directly, bypassing the setters, so no change events fire and _items stays
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal groupMapID As Long, ByVal sortCode As String, ByVal specialCode As Integer, ByVal title As String, ByVal mapField As Integer, ByVal mapBit As Long, ByVal workBit As Boolean, ByVal description As String, ByVal securityCategoryID As Integer, ByVal securityCategory As String, ByVal proprietaryKey As String, ByVal accessLevel As Byte)
        _groupMapID = groupMapID
        _sortCode = sortCode
        _specialCode = specialCode
        _title = title
        _mapField = mapField
        _mapBit = mapBit
        _workBit = workBit
        _description = description
        _securityCategoryID = securityCategoryID
        _securityCategory = securityCategory
        _proprietaryKey = proprietaryKey
        _accessLevel = accessLevel
    End Sub

    '---added this overload to simplify usage
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the row the reader is already on, so the caller must call Read first; the
    ''' single-argument overload passes True and closes the reader after this one row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        MyBase.New()
        _groupMapID = DataHelper.TryGetValueFromReader(Of Long)(reader, "GroupMapID", Long.MinValue)
        ' String columns fall back to Nothing here, unlike the dictionary constructor and Empty,
        ' which use String.Empty, so a missing SortCode differs by source.
        _sortCode = DataHelper.TryGetValueFromReader(Of String)(reader, "SortCode", Nothing)
        _specialCode = DataHelper.TryGetValueFromReader(Of Integer)(reader, "SpecialCode", Integer.MinValue)
        _title = DataHelper.TryGetValueFromReader(Of String)(reader, "Title", Nothing)
        _mapField = DataHelper.TryGetValueFromReader(Of Integer)(reader, "MapField", Integer.MinValue)
        _mapBit = DataHelper.TryGetValueFromReader(Of Long)(reader, "MapBit", Long.MinValue)
        _workBit = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "WorkBit", False)
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _securityCategoryID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "SecurityCategoryID", Integer.MinValue)
        _securityCategory = DataHelper.TryGetValueFromReader(Of String)(reader, "SecurityCategory", Nothing)
        _proprietaryKey = DataHelper.TryGetValueFromReader(Of String)(reader, "ProprietaryKey", Nothing)
        ' Byte.MinValue is 0, so a missing AccessLevel cannot be told apart from a stored 0.
        _accessLevel = DataHelper.TryGetValueFromReader(Of Byte)(reader, "AccessLevel", Byte.MinValue)

        ' GroupMapList passes False here so that its Read loop can keep using the reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys as the reader constructor, but missing strings become String.Empty
    ''' instead of Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        MyBase.New()
        _groupMapID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "GroupMapID", Long.MinValue)
        ' Because the setters treat Nothing and String.Empty as different values, an object built
        ' here and one built from a reader can differ even when the source data is the same.
        _sortCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SortCode", String.Empty)
        _specialCode = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SpecialCode", Integer.MinValue)
        _title = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
        _mapField = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "MapField", Integer.MinValue)
        _mapBit = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "MapBit", Long.MinValue)
        _workBit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "WorkBit", False)
        _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _securityCategoryID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SecurityCategoryID", Integer.MinValue)
        _securityCategory = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SecurityCategory", String.Empty)
        _proprietaryKey = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ProprietaryKey", String.Empty)
        _accessLevel = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "AccessLevel", Byte.MinValue)

    End Sub

#End Region


#Region " Properties "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _groupMapID As Long
    Public Overridable Property GroupMapID() As Long
        Get
            Return _groupMapID
        End Get
        Set(value As Long)
            ' The condition is true only when value differs from the field, where Nothing means 0:
            ' 0 to 7 matches the first clause, 7 to 0 matches the second, and 7 to 7 matches none.
            If (Me._groupMapID = Nothing AndAlso value <> Nothing) OrElse (Not Me._groupMapID = Nothing AndAlso Not Me._groupMapID.Equals(value)) OrElse (value = Nothing AndAlso Not Me._groupMapID = Nothing) Then
                _groupMapID = value
                _items = Nothing
                OnPropertyChanged("GroupMapID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sortCode As String
    Public Overridable Property SortCode() As String
        Get
            Return _sortCode
        End Get
        Set(value As String)
            ' The clause order matters. When the field is Nothing and value is not, the first
            ' clause short-circuits before Equals is called on Nothing. When both are Nothing, no
            ' clause holds and nothing is raised. Equals is an ordinal, case-sensitive comparison,
            ' so "ab" to "AB" counts as a change.
            If (Me._sortCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._sortCode.Equals(value)) OrElse (value Is Nothing AndAlso Me._sortCode IsNot Nothing) Then
                _sortCode = value
                ' Clearing the cache forces Items to pick up the new string on its next read.
                _items = Nothing
                OnPropertyChanged("SortCode")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _specialCode As Integer
    Public Overridable Property SpecialCode() As Integer
        Get
            Return _specialCode
        End Get
        Set(value As Integer)
            If (Me._specialCode = Nothing AndAlso value <> Nothing) OrElse (Not Me._specialCode = Nothing AndAlso Not Me._specialCode.Equals(value)) OrElse (value = Nothing AndAlso Not Me._specialCode = Nothing) Then
                _specialCode = value
                _items = Nothing
                OnPropertyChanged("SpecialCode")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _title As String
    Public Overridable Property Title() As String
        Get
            Return _title
        End Get
        Set(value As String)
            ' Follows the same Nothing-first clause order as SortCode, which keeps Equals from
            ' being called on a Nothing field.
            If (Me._title Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._title.Equals(value)) OrElse (value Is Nothing AndAlso Me._title IsNot Nothing) Then
                _title = value
                _items = Nothing
                OnPropertyChanged("Title")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mapField As Integer
    Public Overridable Property MapField() As Integer
        Get
            Return _mapField
        End Get
        Set(value As Integer)
            ' Same test as GroupMapID, with Nothing meaning 0 for an Integer.
            If (Me._mapField = Nothing AndAlso value <> Nothing) OrElse (Not Me._mapField = Nothing AndAlso Not Me._mapField.Equals(value)) OrElse (value = Nothing AndAlso Not Me._mapField = Nothing) Then
                _mapField = value
                _items = Nothing
                OnPropertyChanged("MapField")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mapBit As Long
    Public Overridable Property MapBit() As Long
        Get
            Return _mapBit
        End Get
        Set(value As Long)
            ' Long.MinValue, used by Empty and as the read fallback, differs from 0, so setting it
            ' on a new instance does raise a change.
            If (Me._mapBit = Nothing AndAlso value <> Nothing) OrElse (Not Me._mapBit = Nothing AndAlso Not Me._mapBit.Equals(value)) OrElse (value = Nothing AndAlso Not Me._mapBit = Nothing) Then
                _mapBit = value
                _items = Nothing
                OnPropertyChanged("MapBit")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _workBit As Boolean
    Public Overridable Property WorkBit() As Boolean
        Get
            Return _workBit
        End Get
        Set(value As Boolean)
            ' For a Boolean, Nothing is False, so the test reduces to a change between True and
            ' False; setting False on a new instance raises nothing.
            If (Me._workBit = Nothing AndAlso value <> Nothing) OrElse (Not Me._workBit = Nothing AndAlso Not Me._workBit.Equals(value)) OrElse (value = Nothing AndAlso Not Me._workBit = Nothing) Then
                _workBit = value
                _items = Nothing
                OnPropertyChanged("WorkBit")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(value As String)
            ' A change from Nothing to String.Empty counts as a change here and raises the event.
            If (Me._description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._description.Equals(value)) OrElse (value Is Nothing AndAlso Me._description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _securityCategoryID As Integer
    Public Overridable Property SecurityCategoryID() As Integer
        Get
            Return _securityCategoryID
        End Get
        Set(value As Integer)
            If (Me._securityCategoryID = Nothing AndAlso value <> Nothing) OrElse (Not Me._securityCategoryID = Nothing AndAlso Not Me._securityCategoryID.Equals(value)) OrElse (value = Nothing AndAlso Not Me._securityCategoryID = Nothing) Then
                _securityCategoryID = value
                _items = Nothing
                OnPropertyChanged("SecurityCategoryID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _securityCategory As String
    Public Overridable Property SecurityCategory() As String
        Get
            Return _securityCategory
        End Get
        Set(value As String)
            If (Me._securityCategory Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._securityCategory.Equals(value)) OrElse (value Is Nothing AndAlso Me._securityCategory IsNot Nothing) Then
                _securityCategory = value
                _items = Nothing
                OnPropertyChanged("SecurityCategory")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _proprietaryKey As String
    Public Overridable Property ProprietaryKey() As String
        Get
            Return _proprietaryKey
        End Get
        Set(value As String)
            ' The same null-guarded comparison as the other string properties.
            If (Me._proprietaryKey Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._proprietaryKey.Equals(value)) OrElse (value Is Nothing AndAlso Me._proprietaryKey IsNot Nothing) Then
                _proprietaryKey = value
                _items = Nothing
                OnPropertyChanged("ProprietaryKey")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accessLevel As Byte
    Public Overridable Property AccessLevel() As Byte
        Get
            Return _accessLevel
        End Get
        Set(value As Byte)
            ' For a Byte, Nothing is 0 and equals Byte.MinValue, so Empty's assignment of
            ' AccessLevel raises no event.
            If (Me._accessLevel = Nothing AndAlso value <> Nothing) OrElse (Not Me._accessLevel = Nothing AndAlso Not Me._accessLevel.Equals(value)) OrElse (value = Nothing AndAlso Not Me._accessLevel = Nothing) Then
                _accessLevel = value
                _items = Nothing
                OnPropertyChanged("AccessLevel")
            End If
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Cache for Items; it stays Nothing until first read and is reset by every setter that changes
    ''' a value.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Builds all twelve entries from the current fields on first read; string entries may
            ' hold Nothing when the object came from a reader.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("GroupMapID", Me._groupMapID)
                _items.Add("SortCode", Me._sortCode)
                _items.Add("SpecialCode", Me._specialCode)
                _items.Add("Title", Me._title)
                _items.Add("MapField", Me._mapField)
                _items.Add("MapBit", Me._mapBit)
                _items.Add("WorkBit", Me._workBit)
                _items.Add("Description", Me._description)
                _items.Add("SecurityCategoryID", Me._securityCategoryID)
                _items.Add("SecurityCategory", Me._securityCategory)
                _items.Add("ProprietaryKey", Me._proprietaryKey)
                _items.Add("AccessLevel", Me._accessLevel)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Shared Methods "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As GroupMap

    Public Shared ReadOnly Property Empty() As GroupMap
        Get
            ' Created once on first access and reused after that; the values are assigned through
            ' the setters, so change events fire only for properties whose sentinel differs from
            ' the default.
            If _empty Is Nothing Then
                Dim emptyInstance As New GroupMap
                With emptyInstance
                    .GroupMapID = Long.MinValue
                    ' String.Empty differs from the Nothing a new instance starts with, so each
                    ' such string assignment raises a change.
                    .SortCode = String.Empty
                    .SpecialCode = Integer.MinValue
                    .Title = String.Empty
                    .MapField = Integer.MinValue
                    .MapBit = Long.MinValue
                    .WorkBit = False
                    .Description = String.Empty
                    .SecurityCategoryID = Integer.MinValue
                    .SecurityCategory = String.Empty
                    .ProprietaryKey = String.Empty
                    .AccessLevel = Byte.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Gets each property by name through reflection, in a fixed order; a misspelled or renamed
    ''' name makes GetProperty return Nothing, and that Nothing is added to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        Dim type As Type = GetType(GroupMap)
        result.Add(type.GetProperty("GroupMapID"))
        result.Add(type.GetProperty("SortCode"))
        result.Add(type.GetProperty("SpecialCode"))
        result.Add(type.GetProperty("Title"))
        result.Add(type.GetProperty("MapField"))
        result.Add(type.GetProperty("MapBit"))
        result.Add(type.GetProperty("WorkBit"))
        result.Add(type.GetProperty("Description"))
        result.Add(type.GetProperty("SecurityCategoryID"))
        result.Add(type.GetProperty("SecurityCategory"))
        result.Add(type.GetProperty("ProprietaryKey"))
        result.Add(type.GetProperty("AccessLevel"))

        Return result
    End Function

    ' These exist for backward compatibility
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Same contents as PropertyInformation, which is the collection GroupMapList.CreateReader
        ' passes on.
        Return PropertyInformation()
    End Function

#End Region

End Class

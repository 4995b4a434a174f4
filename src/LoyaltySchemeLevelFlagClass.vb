' Holds one flag attached to a loyalty scheme level: the level name, the flag name, the scheme,
' level and flag IDs, and an active switch. It follows the same construction paths as the level
' entity (values, IDataReader row, IDictionary, copy), along with a lazily built Items cache, a
' shared Empty instance and a reflected property list, but it reads data through MxDataUtility.
' Its setters store every assigned value and clear the Items cache without comparing values or
' raising change notifications. Items therefore always reflects the latest assignments, but
' nothing here announces an edit.
Imports RENVATEC.Utilities


<Serializable()> _
    Public Class LoyaltySchemeLevelFlagClass
        Inherits MxBusinessObject
        Implements IListObject

#Region " Class Member Declarations "
        ''' <summary>
        ''' Every constructor, including the empty one, keeps the Guid from this initializer. The
        ''' copy constructor does not copy it, so a copy has its own InternalKey.
        ''' </summary>
        Private _key As Guid = Guid.NewGuid()

        ''' <summary>
        ''' Starts as Unchanged, and no setter in this class changes it.
        ''' </summary>
        Private _state As ListObjectState = ListObjectState.Unchanged
        Public ReadOnly Property InternalKey() As Guid Implements IListObject.InternalKey
            Get
                Return Me._key
            End Get
        End Property
        Public Property State() As ListObjectState Implements IListObject.State
            Get
                Return Me._state
            End Get
            Set(value As ListObjectState)
                Me._state = value
            End Set
        End Property
        ''' <summary>
        ''' The insert, update and delete delegates are only stored for IListObject, start as
        ''' Nothing and are not copied by the copy constructor.
        ''' </summary>
        Private _insertMethod As ItemInsertMethod = Nothing
        Public Property InsertMethod() As ItemInsertMethod Implements IListObject.InsertMethod
            Get
                Return Me._insertMethod
            End Get
            Set(value As ItemInsertMethod)
                Me._insertMethod = value
            End Set
        End Property

        Private _updateMethod As ItemUpdateMethod = Nothing
        Public Property UpdateMethod() As ItemUpdateMethod Implements IListObject.UpdateMethod
            Get
                Return Me._updateMethod
            End Get
            Set(value As ItemUpdateMethod)
                Me._updateMethod = value
            End Set
        End Property

        Private _deleteMethod As ItemDeleteMethod = Nothing
        Public Property DeleteMethod() As ItemDeleteMethod Implements IListObject.DeleteMethod
            Get
                Return Me._deleteMethod
            End Get
            Set(value As ItemDeleteMethod)
                Me._deleteMethod = value
            End Set
        End Property
        Public Overridable Property SchemeLevelName As String
            Get
                Return Me._schemeLevelName
            End Get
            Set(value As String)
                ' Assignment is unconditional: even setting the same name clears _items, so the
                ' next Items read rebuilds the whole dictionary. No PropertyChanged is raised.
                Me._schemeLevelName = Value
                _items = Nothing
            End Set
        End Property
        ''' <summary>
        ''' Each backing field is declared after its property and hidden from debugger views.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _schemeLevelName As String

        Public Overridable Property FlagName As String
            Get
                Return Me._flagName
            End Get
            Set(value As String)
                Me._flagName = Value
                _items = Nothing
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _flagName As String

        Public Overridable Property NewLoyaltySchemeID As Long
            Get
                Return Me._newLoyaltySchemeID
            End Get
            Set(value As Long)
                ' The scheme ID setter follows the same rule: store the value, then drop the Items
                ' snapshot.
                Me._newLoyaltySchemeID = Value
                _items = Nothing
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _newLoyaltySchemeID As Long

        Public Overridable Property NewLoyaltySchemeLevelID As Long
            Get
                Return Me._newLoyaltySchemeLevelID
            End Get
            Set(value As Long)
                Me._newLoyaltySchemeLevelID = Value
                _items = Nothing
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _newLoyaltySchemeLevelID As Long

        Public Overridable Property NewLoyaltySchemeFlagID As Long
            Get
                Return Me._newLoyaltySchemeFlagID
            End Get
            Set(value As Long)
                Me._newLoyaltySchemeFlagID = Value
                _items = Nothing
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _newLoyaltySchemeFlagID As Long

        ''' <summary>
        ''' The lower-case name is also the reader column, the dictionary key, the Items key and the
        ''' string passed to GetProperty. Because GetProperty is case-sensitive, renaming this
        ''' property means changing all of those strings too.
        ''' </summary>
        Public Overridable Property active As Boolean
            Get
                Return Me._active
            End Get
            Set(value As Boolean)
                Me._active = Value
                _items = Nothing
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _active As Boolean

#End Region 'Class Member Declarations

#Region " Constructors/Destructors "

        ''' <summary>
        ''' Leaves every field at its type default (Nothing, 0, False), not the markers that Empty
        ''' uses. The Guid comes only from the field initializer.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(schemeLevelName As String, flagName As String, newLoyaltySchemeID As Long, newLoyaltySchemeLevelID As Long, newLoyaltySchemeFlagID As Long, active As Boolean)
            ' Writes the fields directly; Items starts as Nothing and is built on its first read.
            Me._schemeLevelName = schemeLevelName
            Me._flagName = flagName
            Me._newLoyaltySchemeID = newLoyaltySchemeID
            Me._newLoyaltySchemeLevelID = newLoyaltySchemeLevelID
            Me._newLoyaltySchemeFlagID = newLoyaltySchemeFlagID
            Me._active = active
        End Sub

        ''' <summary>
        ''' closeAfterRead defaults to True, so New(reader) closes the reader after copying one row;
        ''' pass False to keep reading. The fallbacks are Nothing for the two names, Long.MinValue
        ''' for the IDs and False for active.
        ''' </summary>
        Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
            Me._schemeLevelName = MxDataUtility.TryGetValueFromReader(reader, "SchemeLevelName", DirectCast(Nothing, String))
            Me._flagName = MxDataUtility.TryGetValueFromReader(reader, "FlagName", DirectCast(Nothing, String))
            Me._newLoyaltySchemeID = MxDataUtility.TryGetValueFromReader(reader, "NewLoyaltySchemeID", Long.MinValue)
            Me._newLoyaltySchemeLevelID = MxDataUtility.TryGetValueFromReader(reader, "NewLoyaltySchemeLevelID", Long.MinValue)
            Me._newLoyaltySchemeFlagID = MxDataUtility.TryGetValueFromReader(reader, "NewLoyaltySchemeFlagID", Long.MinValue)
            Me._active = MxDataUtility.TryGetValueFromReader(reader, "active", False)
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        Public Sub New(dictionary As IDictionary)
            ' Unlike the reader path, both names fall back to String.Empty here, so a missing name
            ' can arrive as either Nothing or an empty string depending on the source.
            Me._schemeLevelName = MxDataUtility.TryGetValueFromDictionary(dictionary, "SchemeLevelName", String.Empty)
            Me._flagName = MxDataUtility.TryGetValueFromDictionary(dictionary, "FlagName", String.Empty)
            Me._newLoyaltySchemeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "NewLoyaltySchemeID", Long.MinValue)
            Me._newLoyaltySchemeLevelID = MxDataUtility.TryGetValueFromDictionary(dictionary, "NewLoyaltySchemeLevelID", Long.MinValue)
            Me._newLoyaltySchemeFlagID = MxDataUtility.TryGetValueFromDictionary(dictionary, "NewLoyaltySchemeFlagID", Long.MinValue)
            Me._active = MxDataUtility.TryGetValueFromDictionary(dictionary, "active", False)
        End Sub
        Public Sub New(source As LoyaltySchemeLevelFlagClass)
            ' Copies through the setters. Since those never compare values or raise events, each
            ' line simply stores the value and clears _items. A Nothing source fails on this first
            ' read.
            Me.SchemeLevelName = source.SchemeLevelName
            Me.FlagName = source.FlagName
            Me.NewLoyaltySchemeID = source.NewLoyaltySchemeID
            Me.NewLoyaltySchemeLevelID = source.NewLoyaltySchemeLevelID
            Me.NewLoyaltySchemeFlagID = source.NewLoyaltySchemeFlagID
            Me.active = source.active
        End Sub

#End Region 'Constructors/Destructors

        ''' <summary>
        ''' Snapshot of the six fields keyed by property name; it is rebuilt after any assignment.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' Keeps the dictionary out of XML serialization.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' Values are boxed copies in the same order as PropertyInformation, so
                    ' changing a dictionary entry does not change the flag itself.
                    _items.Add("SchemeLevelName", _schemeLevelName)
                    _items.Add("FlagName", _flagName)
                    _items.Add("NewLoyaltySchemeID", _newLoyaltySchemeID)
                    _items.Add("NewLoyaltySchemeLevelID", _newLoyaltySchemeLevelID)
                    _items.Add("NewLoyaltySchemeFlagID", _newLoyaltySchemeFlagID)
                    _items.Add("active", _active)
                End If
                Return _items
            End Get
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As LoyaltySchemeLevelFlagClass
        Public Shared ReadOnly Property Empty As LoyaltySchemeLevelFlagClass
            Get
                ' Creates the shared sentinel once. Every caller gets the same object, so changes
                ' made through any reference affect all users of Empty.
                If _empty Is Nothing Then
                    Dim emptyInstance As New LoyaltySchemeLevelFlagClass()
                    With emptyInstance
                        .SchemeLevelName = String.Empty
                        .FlagName = String.Empty
                        .NewLoyaltySchemeID = Long.MinValue
                        .NewLoyaltySchemeLevelID = Long.MinValue
                        .NewLoyaltySchemeFlagID = Long.MinValue
                        .active = False
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        ''' <summary>
        ''' Reflection list of the six properties, matching the Items order. A name that no longer
        ''' matches a public property yields Nothing from GetProperty.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim piColl As New PropertyInfoCollection
            Dim t As Type = GetType(LoyaltySchemeLevelFlagClass)
            piColl.Add(t.GetProperty("SchemeLevelName"))
            piColl.Add(t.GetProperty("FlagName"))
            piColl.Add(t.GetProperty("NewLoyaltySchemeID"))
            piColl.Add(t.GetProperty("NewLoyaltySchemeLevelID"))
            piColl.Add(t.GetProperty("NewLoyaltySchemeFlagID"))
            piColl.Add(t.GetProperty("active"))
            Return piColl
        End Function
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' The reader mapping reuses PropertyInformation, so both lists always hold the same
            ' six properties.
            Return PropertyInformation()
        End Function

       End Class

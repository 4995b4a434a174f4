' Holds a dashboard ID, an entity ID and a last-reset date, built empty, from values, from the
' current row of a data reader, or from a dictionary, with Long.MinValue and
' MxConstants.DATETIME_NULL passed as the defaults for each lookup. Items lazily builds a
' name-to-value dictionary that stays cached until a property setter clears it.
' DashboardEntityCollection keys its entries by EntityID through Key, fills itself row by row from
' a reader that the entity constructor leaves open, and can hand its contents back out as a reader
' described by ReaderPropertyInformation.
Option Strict On

Imports System.Collections.ObjectModel
Imports System.Reflection
Imports RENVATEC.Utilities

Namespace Reporting

#Region "Business Object"

    ''' <Summary>
    ''' DashboardEntity business object.
    ''' </Summary>
    <Serializable()> _
    Public Class DashboardEntity
        Inherits MxBusinessObject

#Region "Local Data Storage"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _dashboardID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _lastReset As Date

#End Region

#Region "Public Properties"

        Public Overridable Property DashboardID() As Long
            Get
                Return _dashboardID
            End Get
            Set(ByVal Value As Long)
                _dashboardID = Value
                ' Dropping the cached Items dictionary makes the next Items read rebuild it from
                ' current values; without this, Items would keep reporting the old value, and the
                ' other two setters do the same.
                _items = Nothing
            End Set

        End Property

        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal Value As Long)
                _entityID = Value
                _items = Nothing
            End Set

        End Property

        Public Overridable Property LastReset() As Date
            Get
                Return _lastReset
            End Get
            Set(ByVal Value As Date)
                _lastReset = Value
                _items = Nothing
            End Set

        End Property

#End Region

#Region "Constructors"

        ''' <Summary>
        ''' Overloaded Constructor. Makes a new DashboardEntity instance.
        ''' </Summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Fields are set directly, which is enough because _items starts as Nothing on a new
        ''' object.
        ''' </summary>
        Public Sub New(ByVal dashboardID As Long, ByVal entityID As Long, ByVal lastReset As Date)
            _dashboardID = dashboardID
            _entityID = entityID
            _lastReset = lastReset
        End Sub

        ''' <Summary>
        ''' Overloaded Constructor. Makes a new DashboardEntity instance from the passed in reader.
        ''' </Summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            ' These defaults are the same values that Empty uses.
            _dashboardID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "DashboardID", Long.MinValue)
            _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
            _lastReset = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "LastReset", MxConstants.DATETIME_NULL)
            ' closeAfterRead defaults to True, so a lone call closes the reader after one row; the
            ' collection constructor passes False so it can keep reading.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <Summary> 
        ''' Makes a new dashboardEntity instance from the passed IDictionary.
        ''' </Summary> 
        Public Sub New(ByVal dictionary As IDictionary)
            ' The key names match the ones Items writes, so a dictionary taken from Items uses the
            ' keys this constructor looks up.
            _dashboardID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "DashboardID", Long.MinValue)
            _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
            _lastReset = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "LastReset", MxConstants.DATETIME_NULL)
        End Sub

#End Region

#Region "Public Interface"
        ''' <summary>
        ''' Cache behind Items; it is Nothing until first read and again after any setter runs.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("DashboardID", _dashboardID)
                    _items.Add("EntityID", _entityID)
                    _items.Add("LastReset", _lastReset)
                End If
                Return _items
            End Get
        End Property


        ''' <summary>
        ''' Backing store for Empty, created on first access and then shared by every caller.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DashboardEntity

#Region "Properties"

        ''' <Summary>
        ''' Defines an empty (null) DashboardEntity. Used for Comparison checks in
        ''' the business layer.
        ''' </Summary>
        ''' <Value>The empty instance of the DashboardEntity.</value>
        Public Shared ReadOnly Property [Empty]() As DashboardEntity
            Get
                ' Empty is built through the setters, so each assignment also clears that
                ' instance's _items.
                If _empty Is Nothing Then
                    Dim emptyInstance As New DashboardEntity
                    With emptyInstance
                        .DashboardID = Long.MinValue
                        .EntityID = Long.MinValue
                        .LastReset = MxConstants.DATETIME_NULL
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get

        End Property

#End Region

#Region "Methods"

        ''' <Summary>
        ''' Creates the Property Information Object.
        ''' </Summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection

            ' Entries are added in the order DashboardID, EntityID, LastReset, and this collection
            ' is what CreateReader hands to MxBusinessObjectDataReader through
            ' ReaderPropertyInformation.
            Dim Result As New PropertyInfoCollection
            Dim t As Type = GetType(DashboardEntity)


            Result.Add(t.GetProperty("DashboardID"))
            Result.Add(t.GetProperty("EntityID"))
            Result.Add(t.GetProperty("LastReset"))

            Return Result
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

            ' The reader is described by exactly the same property list as PropertyInformation.
            Return PropertyInformation()
        End Function

#End Region

#Region "Public Interface Utility Members"

        ''' <Summary>
        ''' Read only property to get a key to compare for set equality.
        '''
        ''' In most cases you should define this on the MxBusinessObject.  The
        ''' exception to this is when multiple objects with the same value
        ''' can be returned in a given collection or data reader
        ''' (i.e. a join table used to resolve a M-M relationship).  Then
        ''' multiple objects will result.
        ''' </Summary>
        Public ReadOnly Property Key() As Long
            Get
                ' The key is EntityID, not DashboardID, so a collection holds at most one entity
                ' per EntityID; rows for dashboards 1 and 2 that both have EntityID 7 collide.
                Return Me.EntityID
            End Get
        End Property

#End Region

#End Region

    End Class

#End Region

#Region "Business Object Collection"

    ''' <Summary>
    ''' Strongly typed collection of DashboardEntity.
    ''' </Summary>
    <Serializable()> _
    Public Class DashboardEntityCollection
        Inherits KeyedCollection(Of Long, DashboardEntity)

#Region "Public Interface"

#Region "Keyed Collection Overrides"

        ''' <summary>
        ''' KeyedCollection reads this key when an item is added, so changing EntityID on an item
        ''' already in the collection leaves it filed under its old key.
        ''' </summary>
        Protected Overrides Function GetKeyForItem(ByVal item As DashboardEntity) As Long
            Return item.Key
        End Function

#End Region

#Region "Pseudo Constructors"

        Public Sub New()
        End Sub

        ''' <Summary>
        ''' New Instance of a DashboardEntityCollection from a DataReader.
        ''' </Summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            ' Add throws ArgumentException on a repeated EntityID; the Finally block still closes
            ' the reader then, but only when closeAfterRead is True and the reader is not already
            ' closed.
            Try
                While reader.Read
                    ' False keeps the per-row constructor from closing the reader before the
                    ' remaining rows are read.
                    Add(New DashboardEntity(reader, False))
                End While
            Finally
                If reader.IsClosed = False Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try

        End Sub

#End Region

#Region "Local Data Reader"

        ''' <summary>
        ''' The cast lets MxBusinessObjectDataReader walk the items through the list interface the
        ''' collection already implements.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of DashboardEntity)
            Return New MxBusinessObjectDataReader(Of DashboardEntity) _
                (CType(Me, IList(Of DashboardEntity)), DashboardEntity.ReaderPropertyInformation)
        End Function

#End Region

#Region "Collection Data Manipulation"

        ''' <summary>
        ''' Unlike Add, this skips any item whose EntityID is already present, including repeats
        ''' within rangeToAdd itself, so the first item for a key wins and later ones are dropped
        ''' without error.
        ''' </summary>
        Public Sub AddRange(ByVal rangeToAdd As IList(Of DashboardEntity))
            For Each Item As DashboardEntity In rangeToAdd
                If Me.Contains(Item.Key) = False Then
                    Add(Item)
                End If
            Next
        End Sub

        ''' <summary>
        ''' The result comes back through the ByRef value; when the key is absent value is set to
        ''' defaultValue, which is Nothing unless the caller supplies one.
        ''' </summary>
        Public Overloads Sub TryGetValue( _
            ByVal key As Long, _
            ByRef value As DashboardEntity, _
            Optional ByVal defaultValue As DashboardEntity = Nothing)
            If Me.Contains(key) Then
                value = Me.Item(key)
            Else
                value = defaultValue
            End If
        End Sub

#End Region

#End Region

    End Class

#End Region

End Namespace

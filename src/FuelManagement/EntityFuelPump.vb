' Models one pump record with six fields, plus a list type that builds many of them from a data
' reader. An entity can be filled from positional arguments, from the current row of an
' IDataReader, or from an IDictionary keyed by property name. Each setter stores a value only when
' it differs from the current one. It then drops the cached Items dictionary and raises a change
' notification, so Items always rebuilds from the current fields. PropertyInformation names the
' same six properties in the same order, which lets the list's CreateReader expose the records
' again as a data reader.
#Region " Imports "

Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Data
Imports System.Math
Imports Brinofen.BusinessObjects.FuelManagement
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

#End Region

Namespace FuelManagement

    <Serializable()> _
    Public Class EntityFuelPump
        Inherits EntityBase

#Region " Private Members "

        ''' <summary>
        ''' Nullable, so a pump with no key yet can be told apart from one that has an ID. The other
        ''' key fields are plain Int64, and the loading constructors fall back to 0 for them.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityPumpID As Nullable(Of Int64)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pumpNumber As Byte
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pumpName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityTankID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemID As Int64

        ''' <summary>
        ''' Name-to-value view that Items builds on demand. Every setter that applies a change sets
        ''' it back to Nothing, so the next read of Items rebuilds it from the current fields.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#Region " Public Properties "

        Public Overridable Property EntityPumpID() As Nullable(Of Int64)
            Get
                Return _entityPumpID
            End Get
            Set(ByVal value As Nullable(Of Int64))
                ' Raises the event when an ID is first assigned, when it changes from one ID to
                ' another, or when it is cleared.
                If (Not _entityPumpID.HasValue AndAlso value.HasValue) OrElse (_entityPumpID.HasValue AndAlso Not _entityPumpID.Equals(value)) Then
                    ' Nullable.Equals receives value boxed. When value has no ID it boxes to
                    ' Nothing, and Equals returns False against a held ID, which covers the
                    ' clearing case. Two empty IDs skip the branch entirely.
                    _entityPumpID = value
                    _items = Nothing
                    OnPropertyChanged("EntityPumpID")
                End If
            End Set
        End Property

        Public Overridable Property EntityID() As Int64
            Get
                Return _entityID
            End Get
            Set(ByVal value As Int64)
                ' Int64 is a value type, so CObj never yields Nothing and the whole test reduces
                ' to Not _entityID.Equals(value). For example, setting 5 over 5 does nothing,
                ' while setting 5 over 7 stores it, clears the cache and notifies.
                If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property PumpNumber() As Byte
            Get
                Return _pumpNumber
            End Get
            Set(ByVal value As Byte)
                ' This is the same value-type test as EntityID, so writing the current pump number
                ' again raises no notification.
                If (CObj(_pumpNumber) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _pumpNumber.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pumpNumber) IsNot Nothing) Then
                    _pumpNumber = value
                    _items = Nothing
                    OnPropertyChanged("PumpNumber")
                End If
            End Set
        End Property

        Public Overridable Property PumpName() As String
            Get
                Return _pumpName
            End Get
            Set(ByVal value As String)
                ' Short-circuiting keeps Equals from running on a Nothing field, because the first
                ' clause decides whenever the field is Nothing. Equals is ordinal and
                ' case-sensitive, so "P1" over "p1" counts as a change, while Nothing over Nothing
                ' does not.
                If (_pumpName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _pumpName.Equals(value)) OrElse (value Is Nothing AndAlso _pumpName IsNot Nothing) Then
                    _pumpName = value
                    _items = Nothing
                    OnPropertyChanged("PumpName")
                End If
            End Set
        End Property

        Public Overridable Property EntityTankID() As Int64
            Get
                Return _entityTankID
            End Get
            Set(ByVal value As Int64)
                If (CObj(_entityTankID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityTankID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityTankID) IsNot Nothing) Then
                    _entityTankID = value
                    _items = Nothing
                    OnPropertyChanged("EntityTankID")
                End If
            End Set
        End Property

        Public Overridable Property SalesItemID() As Int64
            Get
                Return _salesItemID
            End Get
            Set(ByVal value As Int64)
                If (CObj(_salesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemID) IsNot Nothing) Then
                    _salesItemID = value
                    _items = Nothing
                    OnPropertyChanged("SalesItemID")
                End If
            End Set
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Leaves every field at its language default: Nothing for the ID and name, 0 for the
        ''' numbers, and no cache.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns the fields directly rather than through the setters, so no change notification
        ''' is raised while the object is built.
        ''' </summary>
        Public Sub New(ByVal entityPumpID As Nullable(Of Int64), ByVal entityID As Int64, ByVal pumpNumber As Byte, ByVal pumpName As String, ByVal entityTankID As Int64, ByVal salesItemID As Int64)
            _entityPumpID = entityPumpID
            _entityID = entityID
            _pumpNumber = pumpNumber
            _pumpName = pumpName
            _entityTankID = entityTankID
            _salesItemID = salesItemID
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after taking one row. The caller must already have advanced it
            ' with Read, because this constructor only reads the current row and never calls Read
            ' itself.
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' The third argument fixes the generic result type and supplies the fallback.
            ' CType(Nothing, ...) is needed because a bare Nothing would carry no type.
            _entityPumpID = MxDataUtility.TryGetValueFromReader(reader, "EntityPumpID", CType(Nothing, Nullable(Of Int64)))
            _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", CType(0, Int64))
            _pumpNumber = MxDataUtility.TryGetValueFromReader(reader, "PumpNumber", CType(0, Byte))
            _pumpName = MxDataUtility.TryGetValueFromReader(reader, "PumpName", CType(Nothing, String))
            _entityTankID = MxDataUtility.TryGetValueFromReader(reader, "EntityTankID", CType(0, Int64))
            _salesItemID = MxDataUtility.TryGetValueFromReader(reader, "SalesItemID", CType(0, Int64))
            ' Pass False when more rows will be read from the same reader, as EntityFuelPumpList
            ' does.
            If closeAfterRead Then reader.Close()
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            ' Keys must match the property names exactly, and the same typed fallbacks as the
            ' reader path are supplied.
            _entityPumpID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityPumpID", CType(Nothing, Nullable(Of Int64)))
            _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", CType(0, Int64))
            _pumpNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "PumpNumber", CType(0, Byte))
            _pumpName = MxDataUtility.TryGetValueFromDictionary(dictionary, "PumpName", CType(Nothing, String))
            _entityTankID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityTankID", CType(0, Int64))
            _salesItemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemID", CType(0, Int64))
        End Sub

#End Region

#Region " Items "

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built once and then reused until a setter clears it. Values are copied from the
                ' fields at build time.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("EntityPumpID", _entityPumpID)
                    _items.Add("EntityID", _entityID)
                    _items.Add("PumpNumber", _pumpNumber)
                    _items.Add("PumpName", _pumpName)
                    _items.Add("EntityTankID", _entityTankID)
                    _items.Add("SalesItemID", _salesItemID)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region " Shared Members "

        ' empty object instance
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As EntityFuelPump

        ''' <summary>
        ''' Creates one shared instance lazily and returns it on every later call, so a change made
        ''' through it is seen by all later callers. Each assignment below equals the field's
        ''' default, so none of these setters passes its change test.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As EntityFuelPump
            Get
                If _empty Is Nothing Then
                    _empty = New EntityFuelPump()
                    With _empty
                        .EntityPumpID = Nothing
                        .EntityID = 0
                        .PumpNumber = 0
                        .PumpName = Nothing
                        .EntityTankID = 0
                        .SalesItemID = 0
                    End With
                End If
                Return _empty
            End Get
        End Property

        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' Builds a new collection on each call, in the order listed here. GetProperty returns
            ' Nothing for an unknown name, so these strings must stay in step with the property
            ' names.
            Dim propertyInfoList As PropertyInfoCollection = New PropertyInfoCollection()
            Dim type As Type = GetType(EntityFuelPump)
            propertyInfoList.Add(type.GetProperty("EntityPumpID"))
            propertyInfoList.Add(type.GetProperty("EntityID"))
            propertyInfoList.Add(type.GetProperty("PumpNumber"))
            propertyInfoList.Add(type.GetProperty("PumpName"))
            propertyInfoList.Add(type.GetProperty("EntityTankID"))
            propertyInfoList.Add(type.GetProperty("SalesItemID"))
            Return propertyInfoList
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Returns the same list as PropertyInformation; CreateReader uses this entry point.
            Return PropertyInformation()
        End Function

#End Region

    End Class

    <Serializable()> _
    Public Class EntityFuelPumpList
        Inherits List(Of EntityFuelPump)

#Region " Constructors "

        Public Sub New()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Each row is passed to the entity constructor with False, so the reader stays open for
        ''' the next Read. An empty result simply leaves the list empty.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Do While reader.Read()
                Me.Add(New EntityFuelPump(reader, False))
            Loop
            ' The reader is closed once, at the end, and only when it is still open and the caller
            ' asked for it.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Sub

#End Region

#Region " Public Methods "

        Public Function ToBaseList() As List(Of EntityBase)
            ' Copies the references into a new list typed as EntityBase; the pump objects
            ' themselves are shared with this list.
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityFuelPump)
            ' Wraps this list with the six reflected properties so the records can be consumed as
            ' an IDataReader again.
            Return New MxBusinessObjectDataReader(Of EntityFuelPump)(Me, EntityFuelPump.ReaderPropertyInformation())
        End Function

#End Region

    End Class

End Namespace

' Holds one row of three integer IDs as an entity that raises change notices, built like
' TaskQueueMessage. Its fields are filled from arguments, a reader row, a dictionary or another
' instance, and exposed through properties whose setters clear the cached Items snapshot and raise
' OnPropertyChanged only on a real change. Each ID is given Integer.MinValue in the reading
' constructors and in Empty. The copy constructor is what XSLTExportTaskZonesList.Copy uses to
' duplicate entries.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports System.Collections.ObjectModel
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data


<Serializable()> _
Public Class XSLTExportTaskZones
    Inherits Brinofen.Common.Domain.EntityBase


#Region " Backing Fields "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskNameId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _zoneId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _zoneTypeId As Integer

#End Region

#Region " Constructors "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the IDs directly, so no change notices are raised.
    ''' </summary>
    Public Sub New(ByVal taskNameId As Integer, ByVal zoneId As Integer, ByVal zoneTypeId As Integer)
        _taskNameId = taskNameId
        _zoneId = zoneId
        _zoneTypeId = zoneTypeId
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the current row without advancing the reader. The reader is closed only when
    ''' closeAfterRead is True, which the one-argument overload passes.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        _taskNameId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TaskNameId", Integer.MinValue)
        _zoneId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ZoneId", Integer.MinValue)
        _zoneTypeId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ZoneTypeId", Integer.MinValue)

        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Looks up the same three names as the reader constructor, with Integer.MinValue given
    ''' alongside each.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _taskNameId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TaskNameId", Integer.MinValue)
        _zoneId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ZoneId", Integer.MinValue)
        _zoneTypeId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ZoneTypeId", Integer.MinValue)

    End Sub

    ''' <summary>
    ''' Copies through the property setters, so each value that differs from the fresh 0 raises
    ''' OnPropertyChanged on the new object; for example, a source ZoneId of 0 raises nothing.
    ''' source must not be Nothing. Since all three fields are Integers, the copy shares no state
    ''' with the source.
    ''' </summary>
    Public Sub New(source As XSLTExportTaskZones)
        Me.TaskNameId = source.TaskNameId
        Me.ZoneId = source.ZoneId
        Me.ZoneTypeId = source.ZoneTypeId
    End Sub
#End Region

#Region "Items Dictionary"

    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Rebuilt from the three fields on the first read after construction or after a setter clears
    ''' _items. The dictionary holds boxed copies, so editing it does not change the entity.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TaskNameId", _taskNameId)
                _items.Add("ZoneId", _zoneId)
                _items.Add("ZoneTypeId", _zoneTypeId)

            End If
            Return _items
        End Get
    End Property

#End Region ' Items Dictionary

#Region " Properties "

    Public Overridable Property TaskNameId() As Integer
        Get

            Return _taskNameId

        End Get
        Set(ByVal value As Integer)

            ' CObj of an Integer is never Nothing, so the test comes down to Not
            ' _taskNameId.Equals(value). Example: 4 to 4 does nothing, while 4 to 9 stores, clears
            ' Items and notifies.
            If ((CObj(_taskNameId) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                ((Not CObj(value) Is Nothing AndAlso Not _taskNameId.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_taskNameId) Is Nothing))) Then
                _taskNameId = value
                ' reset the items in the items collection
                _items = Nothing
                OnPropertyChanged("TaskNameId")
            End If

        End Set
    End Property

    Public Overridable Property ZoneId() As Integer
        Get

            Return _zoneId

        End Get
        Set(ByVal value As Integer)

            If ((CObj(_zoneId) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                ((Not CObj(value) Is Nothing AndAlso Not _zoneId.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_zoneId) Is Nothing))) Then
                _zoneId = value
                ' reset the items in the items collection
                _items = Nothing
                OnPropertyChanged("ZoneId")
            End If

        End Set
    End Property

    Public Overridable Property ZoneTypeId() As Integer
        Get

            Return _zoneTypeId

        End Get
        Set(ByVal value As Integer)

            If ((CObj(_zoneTypeId) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                ((Not CObj(value) Is Nothing AndAlso Not _zoneTypeId.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_zoneTypeId) Is Nothing))) Then
                _zoneTypeId = value
                ' reset the items in the items collection
                _items = Nothing
                OnPropertyChanged("ZoneTypeId")
            End If

        End Set
    End Property


#End Region ' Properties

#Region " Empty "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As XSLTExportTaskZones
    ''' <summary>
    ''' Shared instance created on first access. Each of its three properties moves from 0 to
    ''' Integer.MinValue through its setter, so each raises OnPropertyChanged on the instance before
    ''' it is stored in _empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As XSLTExportTaskZones
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New XSLTExportTaskZones()
                With emptyInstance
                    .TaskNameId = Integer.MinValue
                    .ZoneId = Integer.MinValue
                    .ZoneTypeId = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks up the three properties by name, in the same order as Items; a name that matches no
    ''' property would add Nothing. ReaderPropertyInformation returns this same list for the list
    ''' type's CreateReader.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim info As PropertyInfoCollection = New PropertyInfoCollection()
        Dim [cType] As Type = GetType(XSLTExportTaskZones)

        info.Add([cType].GetProperty("TaskNameId"))
        info.Add([cType].GetProperty("ZoneId"))
        info.Add([cType].GetProperty("ZoneTypeId"))

        Return info
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region ' Empty

End Class

' Holds per-entity speed-of-service averages, an order time and a service time, keyed by a Long
' entity id. SpeedOfService2 is filled from values, from the current row of an IDataReader, or
' from a dictionary through the shared MxDataUtility helpers. Long.MinValue and Double.MinValue
' stand for absent values. SpeedOfService2List walks a result set into entities and can wrap
' itself as an MxBusinessObjectDataReader using ReaderPropertyInformation. Setters raise change
' notifications and reset the cached Items dictionary.
Option Strict On

Imports System.Data
Imports System.Reflection
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

Namespace Reporting
<Serializable()> _
Public Class SpeedOfService2
    Inherits EntityBase

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _averageOrderTime As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _averageServiceTime As Double

    Public Sub New()
        MyBase.New
    End Sub

    Public Sub New(ByVal entityID As Long, ByVal averageOrderTime As Double, ByVal averageServiceTime As Double)
        _entityID = entityID
        _averageOrderTime = averageOrderTime
        _averageServiceTime = averageServiceTime
    End Sub

    ''' <summary>
    ''' Reads the row the reader is on without calling Read. closeAfterRead defaults to True, so a
    ''' caller that keeps reading must pass False, as SpeedOfService2List does.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional closeAfterRead As Boolean = True)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _averageOrderTime = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "AverageOrderTime", Double.MinValue)
        _averageServiceTime = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "AverageServiceTime", Double.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same Long.MinValue and Double.MinValue fallbacks as the reader path, matching
    ''' Empty.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _averageOrderTime = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "AverageOrderTime", Double.MinValue)
        _averageServiceTime = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "AverageServiceTime", Double.MinValue)
    End Sub

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' Long boxes to a non-Nothing object, so only Equals decides. For example, setting 42
            ' when the field already holds 42 raises no event.
            If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property AverageOrderTime() As Double
        Get
            Return _averageOrderTime
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so a second NaN assignment raises nothing.
            ' It also treats 0.0 and -0.0 as equal.
            If CObj(_averageOrderTime) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _averageOrderTime.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_averageOrderTime) IsNot Nothing) Then
                _averageOrderTime = value
                _items = Nothing
                OnPropertyChanged("AverageOrderTime")
            End If
        End Set
    End Property

    Public Overridable Property AverageServiceTime() As Double
        Get
            Return _averageServiceTime
        End Get
        Set(ByVal value As Double)
            If CObj(_averageServiceTime) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _averageServiceTime.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_averageServiceTime) IsNot Nothing) Then
                _averageServiceTime = value
                _items = Nothing
                OnPropertyChanged("AverageServiceTime")
            End If
        End Set
    End Property

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()>
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Keys match the property names, and the Long and Double values are boxed into the
            ' dictionary. It is rebuilt only after a setter clears _items.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("AverageOrderTime", _averageOrderTime)
                _items.Add("AverageServiceTime", _averageServiceTime)
            End If
            Return _items
        End Get
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SpeedOfService2
    Public Shared ReadOnly Property Empty() As SpeedOfService2
        Get
            ' Builds the shared instance once. EntityID moves from the default 0 to Long.MinValue,
            ' so each setter fires once while it is built.
            If _empty Is Nothing Then
                Dim emptyInstance As New SpeedOfService2
                With emptyInstance
                    .EntityID = Long.MinValue
                    .AverageOrderTime = Double.MinValue
                    .AverageServiceTime = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#Region "IPropertyInformation Members"

    ''' <summary>
    ''' Type.GetProperty returns Nothing for an unknown name, so these strings must stay in step
    ''' with the property names. The order here is the column order CreateReader exposes.
    ''' </summary>
    Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        With GetType(SpeedOfService2)
            properties.Add(.GetProperty("EntityID"))
            properties.Add(.GetProperty("AverageOrderTime"))
            properties.Add(.GetProperty("AverageServiceTime"))
        End With
        Return properties
    End Function

#End Region

    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
End Class

<Serializable()> _
Public Class SpeedOfService2List
    Inherits List(Of SpeedOfService2)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds one entity per row with closeAfterRead set to False. The Finally block closes the
    ''' reader only when asked and not already closed, including when a row throws. No rows gives an
    ''' empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional closeAfterRead As Boolean = True)
        Try
            While reader.Read
                MyBase.Add(New SpeedOfService2(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' New list holding the same entity objects.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Reader over this list, with its columns taken from ReaderPropertyInformation in declaration
    ''' order.
    ''' </summary>
    Public Overloads Function CreateReader() As MxBusinessObjectDataReader(Of SpeedOfService2)
        Return New MxBusinessObjectDataReader(Of SpeedOfService2)(Me, SpeedOfService2.ReaderPropertyInformation())
    End Function


End Class
End Namespace

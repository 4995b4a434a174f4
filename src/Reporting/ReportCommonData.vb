' Holds a small header record for a report: an entity name and three times (store, open and
' close). It is built only from explicit values or from a dictionary. Setters skip unchanged
' values, clear the cached Items dictionary and raise a change notification. Empty supplies one
' shared instance filled with String.Empty and MxConstants.DATETIME_NULL.
Option Strict On


Imports System.Reflection
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

Namespace Reporting
<Serializable()> _
Public Class ReportCommonData
    Inherits EntityBase

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeTime As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _openTime As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _closeTime As DateTime

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Stores the arguments as given. A Nothing name stays Nothing here, whereas the dictionary
    ''' constructor and Empty use String.Empty.
    ''' </summary>
    Public Sub New(ByVal entityName As String, ByVal storeTime As DateTime, ByVal openTime As DateTime, ByVal closeTime As DateTime)
        _entityName = entityName
        _storeTime = storeTime
        _openTime = openTime
        _closeTime = closeTime
    End Sub

    ''' <summary>
    ''' Passes String.Empty and MxConstants.DATETIME_NULL as the fallbacks, which are the same
    ''' values Empty assigns.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _entityName = dictionary.TryGetValueFromDictionary("EntityName", String.Empty)
        _storeTime = dictionary.TryGetValueFromDictionary("StoreTime", MxConstants.DATETIME_NULL)
        _openTime = dictionary.TryGetValueFromDictionary("OpenTime", MxConstants.DATETIME_NULL)
        _closeTime = dictionary.TryGetValueFromDictionary("CloseTime", MxConstants.DATETIME_NULL)
    End Sub

    Public Overridable Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set(ByVal value As String)
            ' Null-aware comparison. Nothing to Nothing is no change, and Nothing to a string or
            ' back is a change. Otherwise String.Equals decides, which is ordinal and
            ' case-sensitive, so changing "a" to "A" raises EntityName.
            If _entityName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _entityName.Equals(value) OrElse value Is Nothing AndAlso _entityName IsNot Nothing) Then
                _entityName = value
                _items = Nothing
                OnPropertyChanged("EntityName")
            End If
        End Set
    End Property

    Public Overridable Property StoreTime() As DateTime
        Get
            Return _storeTime
        End Get
        Set(ByVal value As DateTime)
            ' DateTime boxes to a non-Nothing object, so only Equals matters. DateTime.Equals
            ' compares ticks alone, so two values that differ only in Kind count as equal and
            ' raise no event.
            If CObj(_storeTime) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _storeTime.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_storeTime) IsNot Nothing) Then
                _storeTime = value
                _items = Nothing
                OnPropertyChanged("StoreTime")
            End If
        End Set
    End Property

    Public Overridable Property OpenTime() As DateTime
        Get
            Return _openTime
        End Get
        Set(ByVal value As DateTime)
            If CObj(_openTime) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _openTime.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_openTime) IsNot Nothing) Then
                _openTime = value
                _items = Nothing
                OnPropertyChanged("OpenTime")
            End If
        End Set
    End Property

    Public Overridable Property CloseTime() As DateTime
        Get
            Return _closeTime
        End Get
        Set(ByVal value As DateTime)
            If CObj(_closeTime) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _closeTime.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_closeTime) IsNot Nothing) Then
                _closeTime = value
                _items = Nothing
                OnPropertyChanged("CloseTime")
            End If
        End Set
    End Property

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once, with keys following the property names. It is rebuilt only after a
            ' setter sets _items back to Nothing.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityName", _entityName)
                _items.Add("StoreTime", _storeTime)
                _items.Add("OpenTime", _openTime)
                _items.Add("CloseTime", _closeTime)
            End If
            Return _items
        End Get
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ReportCommonData
    Public Shared ReadOnly Property Empty() As ReportCommonData
        Get
            ' Stored in _empty only after all four setters have run. The one instance is shared by
            ' every caller, so a change made to it is seen everywhere.
            If _empty Is Nothing Then
                Dim emptyInstance As New ReportCommonData
                With emptyInstance
                    .EntityName = String.Empty
                    .StoreTime = MxConstants.DATETIME_NULL
                    .OpenTime = MxConstants.DATETIME_NULL
                    .CloseTime = MxConstants.DATETIME_NULL
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#Region "IPropertyInformation Members"

    ''' <summary>
    ''' Lists the four properties in declaration order. A name that matches no public property would
    ''' add Nothing, so keep these strings in step with the properties.
    ''' </summary>
    Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        With GetType(ReportCommonData)
            properties.Add(.GetProperty("EntityName"))
            properties.Add(.GetProperty("StoreTime"))
            properties.Add(.GetProperty("OpenTime"))
            properties.Add(.GetProperty("CloseTime"))
        End With
        Return properties
    End Function

#End Region

    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()

    End Function
End Class

End Namespace

' Holds a forecast setting record as a business object: an entity id, a module id, a UseOriginal
' flag, a forecast entry id, and the entry and module names. Settings are filled from the current
' reader row, a dictionary, another instance or explicit values. Each setter clears the cached
' Items dictionary that the base class reads. ForecastSettingList reads every remaining row and
' closes the reader once, and Empty supplies shared marker values.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities


<Serializable()>
Public Class ForecastSetting
    Inherits MxBusinessObject

#Region " Enumerations "
#End Region

#Region " Member Variables "

    ''' <summary>
    ''' The id fields use Long.MinValue as the no-value marker in the reader, dictionary and Empty
    ''' paths. A parameterless instance leaves them at 0 instead.
    ''' </summary>
    Private _forecastSettingId As Long
    Private _entityId As Long
    Private _forecastModuleId As Long
    Private _useOriginal As Boolean
    Private _forecastEntryId As Long
    ''' <summary>
    ''' The name fields are plain strings kept alongside the ids and are never looked up or checked
    ''' against them here, so they can disagree if only an id is changed.
    ''' </summary>
    Private _forecastEntryName As String
    Private _forecastModuleName As String
    Private Shared _empty As ForecastSetting

#End Region


#Region " Constructors and basic properties "
    Public Property ForecastSettingId() As Long
        Get
            Return _forecastSettingId
        End Get
        Set(ByVal value As Long)
            _forecastSettingId = value
            ' Clearing _items forces Items to rebuild from the fields, keeping the base class in
            ' step with every change. New properties must follow the same rule.
            _items = Nothing
        End Set
    End Property

    Public Property EntityId() As Long
        Get
            Return _entityId
        End Get
        Set(ByVal value As Long)
            _entityId = value
            _items = Nothing
        End Set
    End Property
    Public Property ForecastModuleId() As Long
        Get
            Return _forecastModuleId
        End Get
        Set(ByVal value As Long)
            _forecastModuleId = value
            _items = Nothing
        End Set
    End Property

    Public Property UseOriginal() As Boolean
        Get
            Return _useOriginal
        End Get
        Set(ByVal value As Boolean)
            _useOriginal = value
            _items = Nothing
        End Set
    End Property
    Public Property ForecastEntryId() As Long
        Get
            Return _forecastEntryId
        End Get
        Set(ByVal value As Long)
            _forecastEntryId = value
            _items = Nothing
        End Set
    End Property
    Public Property ForecastEntryName() As String
        Get
            Return _forecastEntryName
        End Get
        Set(ByVal value As String)
            _forecastEntryName = value
            _items = Nothing
        End Set
    End Property

    Public Property ForecastModuleName() As String
        Get
            Return _forecastModuleName
        End Get
        Set(value As String)
            _forecastModuleName = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Leaves ids at 0, UseOriginal False and names Nothing, which is not the same as Empty.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(
        forecastSettingId As Long, entityId As Long, forecastModuleId As Long, useOriginal As Boolean, forecastEntryId As Long, forecastEntryName As String, forecastModuleName As String)

        ' Direct field writes. The cache is still Nothing on a new object.
        _forecastSettingId = forecastSettingId
        _entityId = entityId
        _forecastModuleId = forecastModuleId
        _useOriginal = useOriginal
        _forecastEntryId = forecastEntryId
        _forecastEntryName = forecastEntryName
        _forecastModuleName = forecastModuleName
    End Sub

    ''' <summary>
    ''' Reads only the reader's current row and never calls Read. If closeAfterRead is left True,
    ''' the reader is closed after this one row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _forecastSettingId = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastSettingId", Long.MinValue)
        _entityId = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityId", Long.MinValue)
        _forecastModuleId = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastModuleId", Long.MinValue)
        _useOriginal = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "UseOriginal", False)
        _forecastEntryId = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastEntryId", Long.MinValue)
        ' The name columns fall back to Nothing here but to String.Empty in the dictionary
        ' constructor and Empty, so name checks must accept both.
        _forecastEntryName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ForecastEntryName", Nothing)
        _forecastModuleName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ForecastModuleName", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same keys and the same id and flag fallbacks as the reader constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _forecastSettingId = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastSettingId", Long.MinValue)
        _entityId = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", Long.MinValue)
        _forecastModuleId = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastModuleId", Long.MinValue)
        _useOriginal = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "UseOriginal", False)
        _forecastEntryId = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastEntryId", Long.MinValue)
        _forecastEntryName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ForecastEntryName", String.Empty)
        _forecastModuleName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ForecastModuleName", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the setters, so the copy's _items is cleared and rebuilt when first read.
    ''' </summary>
    Public Sub New(ByVal source As ForecastSetting)
        ForecastSettingId = source.ForecastSettingId
        EntityId = source.EntityId
        ForecastModuleId = source.ForecastModuleId
        UseOriginal = source.UseOriginal
        ForecastEntryId = source.ForecastEntryId
        ForecastEntryName = source.ForecastEntryName
        ForecastModuleName = source.ForecastModuleName
    End Sub
#End Region

#Region " Base Class Overrides "
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore excludes this from XML. The dictionary is a boxed snapshot, reused until a setter
    ''' runs, and changing it leaves the fields as they were.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ForecastSettingId", _forecastSettingId)
                _items.Add("EntityId", _entityId)
                _items.Add("ForecastModuleId", _forecastModuleId)
                _items.Add("UseOriginal", _useOriginal)
                _items.Add("ForecastEntryId", _forecastEntryId)
                _items.Add("ForecastEntryName", _forecastEntryName)
                _items.Add("ForecastModuleName", _forecastModuleName)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Empty Item "
    Public Shared ReadOnly Property Empty() As ForecastSetting
        Get
            ' Made once on first use and shared by every caller. Assigning to its properties
            ' changes it for all of them.
            If _empty Is Nothing Then
                Dim emptyInstance As New ForecastSetting()
                With emptyInstance
                    .ForecastSettingId = Long.MinValue
                    .EntityId = Long.MinValue
                    .ForecastModuleId = Long.MinValue
                    .UseOriginal = False
                    .ForecastEntryId = Long.MinValue
                    .ForecastEntryName = String.Empty
                    .ForecastModuleName = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region
End Class

<Serializable()>
Public Class ForecastSettingList
    Inherits List(Of ForecastSetting)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Items are built with closeAfterRead False so the reader stays open through the loop, then
    ''' the reader is closed only if still open. No rows gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        While reader.Read()
            Me.Add(New ForecastSetting(reader, False))
        End While

        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The new list holds the same ForecastSetting objects typed as MxBusinessObject, so edits to
    ''' an item show through both lists.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
End Class

' Holds one setting value: its own ID, the setting ID and template ID it refers to, and the value
' text. Setters store the value unconditionally and clear the cached Items dictionary, with no
' comparison and no change notification. Constructors fill the fields directly from arguments,
' from the current reader row, or from a dictionary. ConfigurationSettingValueList reads every
' remaining row into objects while the reader stays open, closes it once, and passes itself with
' the reflected property set to MxBusinessObjectDataReader.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common

<Serializable()> Public Class ConfigurationSettingValue
    Inherits MxBusinessObject

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _configurationSettingValueID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _configurationSettingID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _configurationTemplateID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _value As String

    Public Overridable Property ConfigurationSettingValueID() As Integer
        Get
            Return _configurationSettingValueID
        End Get
        Set(ByVal value As Integer)
            ' Stores even an unchanged value and always clears the cache, so Items is rebuilt on
            ' its next read.
            _configurationSettingValueID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ConfigurationSettingID() As Integer
        Get
            Return _configurationSettingID
        End Get
        Set(ByVal value As Integer)
            _configurationSettingID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ConfigurationTemplateID() As Integer
        Get
            Return _configurationTemplateID
        End Get
        Set(ByVal value As Integer)
            _configurationTemplateID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Value() As String
        Get
            Return _value
        End Get
        Set(ByVal value As String)
            _value = value
            _items = Nothing
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal configurationSettingValueID As Integer, ByVal configurationSettingID As Integer, ByVal configurationTemplateID As Integer, ByVal value As String)
        _configurationSettingValueID = configurationSettingValueID
        _configurationSettingID = configurationSettingID
        _configurationTemplateID = configurationTemplateID
        _value = value
    End Sub

    ''' <summary>
    ''' Uses the row the reader is already on. Integer columns pass Integer.MinValue, the value
    ''' Empty also uses for its IDs, and Value passes Nothing.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _configurationSettingValueID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ConfigurationSettingValueID", Integer.MinValue)
        _configurationSettingID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ConfigurationSettingID", Integer.MinValue)
        _configurationTemplateID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ConfigurationTemplateID", Integer.MinValue)
        _value = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Value", Nothing)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _configurationSettingValueID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ConfigurationSettingValueID", Integer.MinValue)
        _configurationSettingID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ConfigurationSettingID", Integer.MinValue)
        _configurationTemplateID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ConfigurationTemplateID", Integer.MinValue)
        ' Value is given String.Empty here, rather than the Nothing that the reader constructor
        ' passes.
        _value = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Value", String.Empty)
    End Sub

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt from the four fields after a setter has cleared it; otherwise the same
            ' dictionary instance is returned.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("ConfigurationSettingValueID", _configurationSettingValueID)
                _items.Add("ConfigurationSettingID", _configurationSettingID)
                _items.Add("ConfigurationTemplateID", _configurationTemplateID)
                _items.Add("Value", _value)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As ConfigurationSettingValue
    Public Shared ReadOnly Property Empty() As ConfigurationSettingValue
        Get
            ' Created once through the setters, which here do nothing beyond storing the value and
            ' clearing the cache, then shared by all later calls.
            If _empty Is Nothing Then
                Dim emptyInstance As New ConfigurationSettingValue
                With emptyInstance
                    .ConfigurationSettingValueID = Integer.MinValue
                    .ConfigurationSettingID = Integer.MinValue
                    .ConfigurationTemplateID = Integer.MinValue
                    .Value = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfo As PropertyInfoCollection = New PropertyInfoCollection
        Dim t As Type = GetType(ConfigurationSettingValue)

        ' Same order as the Items keys; each name must match a property exactly, or GetProperty
        ' adds Nothing.
        propertyInfo.Add(t.GetProperty("ConfigurationSettingValueID"))
        propertyInfo.Add(t.GetProperty("ConfigurationSettingID"))
        propertyInfo.Add(t.GetProperty("ConfigurationTemplateID"))
        propertyInfo.Add(t.GetProperty("Value"))
        Return propertyInfo
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return ConfigurationSettingValue.PropertyInformation
    End Function

End Class

<Serializable()> Public Class ConfigurationSettingValueList
    Inherits List(Of ConfigurationSettingValue)

    Public Sub New()
        MyBase.New() 'this line is not needed, just added to show base class ctor being call like any other class
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            ' Passing False keeps the reader open between rows; an empty result leaves the list
            ' empty.
            Do While reader.Read() = True
                MyBase.Add(New ConfigurationSettingValue(reader, False))
            Loop
        Finally
            ' Reached both on success and after an exception from a row; the reader is closed only
            ' when closing was requested and it is not already closed.
            If reader.IsClosed = False Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Copies the references into a new list typed as the base class, so later changes to
        ' either list's membership do not affect the other.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ConfigurationSettingValue)
        ' Pairs this list with ReaderPropertyInformation, which returns the same set as
        ' PropertyInformation.
        Return New MxBusinessObjectDataReader(Of ConfigurationSettingValue)(Me, ConfigurationSettingValue.ReaderPropertyInformation())
    End Function

End Class

' Holds one configuration sub group: its own ID, the ID of the group it belongs to, and a name.
' The group ID is a plain integer, so nothing here loads or checks a related ConfigurationGroup.
' Setters store the value and clear the cached Items dictionary, which Items rebuilds from the
' fields on its next read. ConfigurationSubGroupList turns every remaining reader row into an
' object, keeping the reader open until the loop ends, and can expose the list through
' MxBusinessObjectDataReader with the reflected property set.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common

<Serializable()> Public Class ConfigurationSubGroup
    Inherits MxBusinessObject

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _configurationSubGroupID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _configurationGroupID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _name As String

    Public Overridable Property ConfigurationSubGroupID() As Integer
        Get
            Return _configurationSubGroupID
        End Get
        Set(ByVal value As Integer)
            _configurationSubGroupID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ConfigurationGroupID() As Integer
        Get
            Return _configurationGroupID
        End Get
        Set(ByVal value As Integer)
            ' Changing the parent group ID only rewrites this field and leaves any
            ' ConfigurationGroup object untouched.
            _configurationGroupID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            _items = Nothing
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal configurationSubGroupID As Integer, ByVal configurationGroupID As Integer, ByVal name As String)
        _configurationSubGroupID = configurationSubGroupID
        _configurationGroupID = configurationGroupID
        _name = name
    End Sub

    ''' <summary>
    ''' Expects the reader to be positioned on a row already. With the default True it closes the
    ''' reader, so a caller looping over rows itself must pass False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _configurationSubGroupID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ConfigurationSubGroupID", Integer.MinValue)
        _configurationGroupID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ConfigurationGroupID", Integer.MinValue)
        _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _configurationSubGroupID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ConfigurationSubGroupID", Integer.MinValue)
        _configurationGroupID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ConfigurationGroupID", Integer.MinValue)
        ' Name is given String.Empty as the third argument here, but Nothing in the reader
        ' constructor.
        _name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
    End Sub

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The keys match the property names, so the dictionary lines up with
            ' PropertyInformation.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("ConfigurationSubGroupID", _configurationSubGroupID)
                _items.Add("ConfigurationGroupID", _configurationGroupID)
                _items.Add("Name", _name)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As ConfigurationSubGroup
    Public Shared ReadOnly Property Empty() As ConfigurationSubGroup
        Get
            ' Built once with both IDs at Integer.MinValue, the same value the reader and
            ' dictionary constructors pass for integer columns; the instance is shared afterward.
            If _empty Is Nothing Then
                Dim emptyInstance As New ConfigurationSubGroup
                With emptyInstance
                    .ConfigurationSubGroupID = Integer.MinValue
                    .ConfigurationGroupID = Integer.MinValue
                    .Name = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfo As PropertyInfoCollection = New PropertyInfoCollection
        Dim t As Type = GetType(ConfigurationSubGroup)

        ' Reflected by exact name, in the same order as Items.
        propertyInfo.Add(t.GetProperty("ConfigurationSubGroupID"))
        propertyInfo.Add(t.GetProperty("ConfigurationGroupID"))
        propertyInfo.Add(t.GetProperty("Name"))
        Return propertyInfo
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return ConfigurationSubGroup.PropertyInformation
    End Function

End Class

<Serializable()> Public Class ConfigurationSubGroupList
    Inherits List(Of ConfigurationSubGroup)

    Public Sub New()
        MyBase.New() 'this line is not needed, just added to show base class ctor being call like any other class
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            ' Each row is read with False, so this loop rather than the item decides when the
            ' reader is closed.
            Do While reader.Read() = True
                MyBase.Add(New ConfigurationSubGroup(reader, False))
            Loop
        Finally
            ' IsClosed is checked first, so a reader that was closed elsewhere is not closed
            ' again.
            If reader.IsClosed = False Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' A new list of the same references, typed as MxBusinessObject.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ConfigurationSubGroup)
        Return New MxBusinessObjectDataReader(Of ConfigurationSubGroup)(Me, ConfigurationSubGroup.ReaderPropertyInformation())
    End Function

End Class

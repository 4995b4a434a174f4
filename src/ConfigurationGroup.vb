' Holds one configuration group as an integer ID and a name, built from two arguments, from the
' row a data reader is already on, or from a dictionary. Each property setter clears the cached
' Items dictionary, and Items rebuilds it from the fields on its next read, so the cache follows
' the fields. ConfigurationGroupList turns every remaining reader row into a ConfigurationGroup,
' keeping the reader open between rows and closing it once at the end. PropertyInformation lists
' both properties by reflection, and the list's CreateReader passes that set together with the
' list to MxBusinessObjectDataReader.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common

<Serializable()> Public Class ConfigurationGroup
    Inherits MxBusinessObject

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _configurationGroupID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _name As String

    Public Overridable Property ConfigurationGroupID() As Integer
        Get
            Return _configurationGroupID
        End Get
        Set(ByVal value As Integer)
            _configurationGroupID = value
            ' Clearing the cache here stops Items from returning the old ID after a change; the
            ' constructors need no reset because _items is still Nothing while they run.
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

    Public Sub New(ByVal configurationGroupID As Integer, ByVal name As String)
        _configurationGroupID = configurationGroupID
        _name = name
    End Sub

    ''' <summary>
    ''' Reads only the current row, so the reader must already be positioned by Read. The list
    ''' constructor passes False so that the reader stays open for its next Read call.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _configurationGroupID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ConfigurationGroupID", Integer.MinValue)
        _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _configurationGroupID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ConfigurationGroupID", Integer.MinValue)
        ' Name is given String.Empty as the third argument here, while the reader constructor
        ' passes Nothing, so the two constructors differ on text.
        _name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
    End Sub

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built once and reused until a setter clears it; editing the
            ' returned dictionary does not write back to the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("ConfigurationGroupID", _configurationGroupID)
                _items.Add("Name", _name)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As ConfigurationGroup
    Public Shared ReadOnly Property Empty() As ConfigurationGroup
        Get
            ' The instance is created on first use, and the same instance is returned afterward,
            ' so a change made to it is seen by every later caller of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New ConfigurationGroup
                With emptyInstance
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
        Dim t As Type = GetType(ConfigurationGroup)

        ' GetProperty matches the name exactly, so a renamed property would add Nothing to the
        ' collection.
        propertyInfo.Add(t.GetProperty("ConfigurationGroupID"))
        propertyInfo.Add(t.GetProperty("Name"))
        Return propertyInfo
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return ConfigurationGroup.PropertyInformation
    End Function

End Class

<Serializable()> Public Class ConfigurationGroupList
    Inherits List(Of ConfigurationGroup)

    Public Sub New()
        MyBase.New() 'this line is not needed, just added to show base class ctor being call like any other class
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            ' An empty result set adds nothing and leaves an empty list; the Finally block still
            ' closes the reader when closing was requested.
            Do While reader.Read() = True
                MyBase.Add(New ConfigurationGroup(reader, False))
            Loop
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ConfigurationGroup)
        Return New MxBusinessObjectDataReader(Of ConfigurationGroup)(Me, ConfigurationGroup.ReaderPropertyInformation())
    End Function

End Class

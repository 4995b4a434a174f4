' Holds a group ID, a group value and a description as a serializable MxBusinessObject. It can be
' built from explicit values, from the current IDataReader row, from an IDictionary, or by copying
' another SalesItemGroup. Items gives a cached name-to-value view of the three fields, and each
' setter clears that cache. Empty hands out one shared instance with the ID set to Int64.MinValue
' and both strings set to String.Empty.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Collections.Generic


<Serializable()> Partial Public Class SalesItemGroup
    Inherits MxBusinessObject

#Region "Properties"
    Private _salesItemGroupID As Int64
    Public Property SalesItemGroupID() As Int64
        Get
            Return _salesItemGroupID
        End Get
        Set(ByVal value As Int64)
            _salesItemGroupID = value
            ' Each setter must clear _items; otherwise Items would go on reporting the old value.
            _items = Nothing
        End Set
    End Property

    Private _salesItemGroup As String
    ''' <summary>
    ''' Stores _salesItemGroup, which the reader, the dictionary and Items all key as
    ''' "SalesItemGroup" rather than by this property's name.
    ''' </summary>
    Public Property ki() As String
        Get
            Return _salesItemGroup
        End Get
        Set(ByVal value As String)
            _salesItemGroup = value
            _items = Nothing
        End Set
    End Property

    Private _description As String
    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"
    Public Sub New()
    End Sub

    Public Sub New(ByVal salesItemGroupID As Int64, ByVal salesItemGroup As String, ByVal description As String)
        _salesItemGroupID = salesItemGroupID
        _salesItemGroup = salesItemGroup
        _description = description
    End Sub

    ''' <summary>
    ''' The string columns get Nothing as their default here, while the dictionary constructor
    ''' passes String.Empty. So the two sources can leave different string values when a field is
    ''' absent.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _salesItemGroupID = MxDataUtility.TryGetValueFromReader(reader, "SalesItemGroupID", Int64.MinValue)
        _salesItemGroup = MxDataUtility.TryGetValueFromReader(reader, "SalesItemGroup", CType(Nothing, String))
        _description = MxDataUtility.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        ' Reads one row without advancing; SalesItemGroupList passes False so the reader stays
        ' open for its next Read.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _salesItemGroupID = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemGroupID", Int64.MinValue)
        _salesItemGroup = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemGroup", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the property setters rather than the fields. Each setter also clears _items,
    ''' which is already Nothing on a new object, so the copy never shares the source's cached
    ''' dictionary.
    ''' </summary>
    Public Sub New(ByVal source As SalesItemGroup)
        Me.SalesItemGroupID = source.SalesItemGroupID
        Me.ki = source.ki
        Me.Description = source.Description
    End Sub

#End Region

#Region "Methods"
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The same dictionary object is returned until a setter runs, so a caller's changes to
            ' it remain in place.
            If Not (_items Is Nothing) Then
                Return _items
            End If

            _items = New Dictionary(Of String, Object)
            _items.Add("SalesItemGroupID", _salesItemGroupID)
            ' The key "SalesItemGroup" matches what the reader and dictionary constructors read,
            ' so Items output can be fed back into the dictionary constructor.
            _items.Add("SalesItemGroup", _salesItemGroup)
            _items.Add("Description", _description)
            Return _items
        End Get
    End Property
#End Region

#Region "Functions"
    Private Shared _empty As SalesItemGroup
    ''' <summary>
    ''' Built once, then shared by every caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SalesItemGroup
        Get
            If Not (_empty Is Nothing) Then
                Return _empty
            End If

            Dim emptyInstance As New SalesItemGroup
            With emptyInstance
                .SalesItemGroupID = Int64.MinValue
                .ki = String.Empty
                .Description = String.Empty
            End With
            _empty = emptyInstance
            Return _empty
        End Get
    End Property
#End Region
End Class

' Holds an Int32 identifier and a mapping string as an MxBusinessObject, published through a
' cached Items dictionary that either setter invalidates. It can be built from arguments, a reader
' row, a dictionary keyed like Items, or a copy. Empty is one shared placeholder. The list class
' builds one object per row of a reader and closes it afterwards.
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports RENVATEC.Utilities


<Serializable()> _
Public Class AccountMapping
    Inherits MxBusinessObject
#Region "Properties"
    ''' <summary>
    ''' Int32.MinValue (-2147483648) is the default in the reader and dictionary constructors and
    ''' the Empty value, marking "no identifier".
    ''' </summary>
    Private _accountMappingID As Int32
    Public Property AccountMappingID() As Int32
        Get
            Return _accountMappingID
        End Get
        Set(ByVal value As Int32)
            _accountMappingID = value
            _items = Nothing
        End Set
    End Property
    Private _accountMapping As String
    Public Property AccountMapping() As String
        Get
            Return _accountMapping
        End Get
        Set(ByVal value As String)
            _accountMapping = value
            _items = Nothing
        End Set
    End Property
#End Region
#Region "Constructors"
    Public Sub New()
        ' do nothing
    End Sub

    Public Sub New(ByVal accountMappingID As Int32, ByVal accountMapping As String)
        _accountMappingID = accountMappingID
        _accountMapping = accountMapping
    End Sub

    ''' <summary>
    ''' Reads only the current row. Callers looping over rows pass False so the reader is not closed
    ''' after the first one.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _accountMappingID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "AccountMappingID", Int32.MinValue)
        _accountMapping = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountMapping", CType(Nothing, String))
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' The text default is String.Empty here but Nothing in the reader constructor, so the two
    ''' paths differ when the value is absent.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _accountMappingID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "AccountMappingID", Int32.MinValue)
        _accountMapping = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountMapping", String.Empty)
    End Sub

    ''' <summary>
    ''' Uses the setters, each clearing the cache. A Nothing source throws NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal source As AccountMapping)
        Me.AccountMappingID = source.AccountMappingID
        Me.AccountMapping = source.AccountMapping
    End Sub

#End Region
#Region "Items"
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' This property returns a dictionary of Property Name versus Property Value for the business object.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt only after a setter sets _items to Nothing. Values are boxed snapshots, and
            ' callers share this one dictionary instance.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("AccountMappingID", _accountMappingID)
                _items.Add("AccountMapping", _accountMapping)
            End If
            Return _items
        End Get
    End Property
#End Region
#Region "Empty"
    Private Shared _empty As AccountMapping
    Public Shared ReadOnly Property Empty() As AccountMapping
        Get
            ' Lazily created once and shared; setting a property on it changes the value every
            ' later caller receives.
            If _empty Is Nothing Then
                Dim emptyInstance As New AccountMapping
                With emptyInstance
                    .AccountMappingID = Int32.MinValue
                    .AccountMapping = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region
End Class

<Serializable()> _
Public Class AccountMappingList
    Inherits List(Of AccountMapping)
#Region "Constructors"
    Public Sub New()
        ' do nothing
    End Sub
    ''' <summary>
    ''' Adds one object per row while the reader stays open, then closes it unless already closed.
    ''' An empty result gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Do While reader.Read
            Me.Add(New AccountMapping(reader, False))
        Loop
        If Not reader.IsClosed Then reader.Close()
    End Sub
#End Region
#Region "ToBusinessObjectList"
    ''' <summary>
    ''' Returns a new list of the same element references, typed as MxBusinessObject.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
#End Region
End Class

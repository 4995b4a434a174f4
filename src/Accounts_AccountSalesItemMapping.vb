' Holds an Int16 identifier and a classification string as an MxBusinessObject, exposed through a
' lazily cached Items dictionary that either setter invalidates. Objects come from arguments, a
' reader row, a dictionary with Items' keys, or a copy of another instance. Empty provides one
' shared placeholder. The list class reads every row of a result set into objects and then closes
' the reader.
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports RENVATEC.Utilities


<Serializable()> _
Public Class AccountSalesItemMapping
    Inherits MxBusinessObject
#Region "Properties"
    ''' <summary>
    ''' Int16 covers -32768 to 32767. Int16.MinValue (-32768) is the reader and dictionary default
    ''' and the Empty value, so it means "no identifier".
    ''' </summary>
    Private _salesItemMappingID As Int16
    Public Property SalesItemMappingID() As Int16
        Get
            Return _salesItemMappingID
        End Get
        Set(ByVal value As Int16)
            _salesItemMappingID = value
            _items = Nothing
        End Set
    End Property
    Private _salesItemClassification As String
    Public Property SalesItemClassification() As String
        Get
            Return _salesItemClassification
        End Get
        Set(ByVal value As String)
            _salesItemClassification = value
            _items = Nothing
        End Set
    End Property
#End Region
#Region "Constructors"
    Public Sub New()
        ' do nothing
    End Sub

    Public Sub New(ByVal salesItemMappingID As Int16, ByVal salesItemClassification As String)
        _salesItemMappingID = salesItemMappingID
        _salesItemClassification = salesItemClassification
    End Sub

    ''' <summary>
    ''' Reads only the current row. With closeAfterRead True the reader closes after it, so the list
    ''' class passes False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Of Int16 states the helper's type explicitly rather than relying on inference from the
        ' default.
        _salesItemMappingID = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "SalesItemMappingID", Int16.MinValue)
        _salesItemClassification = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemClassification", CType(Nothing, String))
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' The classification defaults to String.Empty here, whereas the reader constructor defaults it
    ''' to Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _salesItemMappingID = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "SalesItemMappingID", Int16.MinValue)
        _salesItemClassification = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemClassification", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the setters, which clear the empty cache. A Nothing source throws
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal source As AccountSalesItemMapping)
        Me.SalesItemMappingID = source.SalesItemMappingID
        Me.SalesItemClassification = source.SalesItemClassification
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
            ' The dictionary is cached until a setter clears it and is handed out as one shared
            ' instance. Its values are snapshots taken at build time.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("SalesItemMappingID", _salesItemMappingID)
                _items.Add("SalesItemClassification", _salesItemClassification)
            End If
            Return _items
        End Get
    End Property
#End Region
#Region "Empty"
    Private Shared _empty As AccountSalesItemMapping
    Public Shared ReadOnly Property Empty() As AccountSalesItemMapping
        Get
            ' Created once on first access and shared; modifying its properties alters what every
            ' later Empty caller sees.
            If _empty Is Nothing Then
                Dim emptyInstance As New AccountSalesItemMapping
                With emptyInstance
                    .SalesItemMappingID = Int16.MinValue
                    .SalesItemClassification = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region
End Class

<Serializable()> _
Public Class AccountSalesItemMappingList
    Inherits List(Of AccountSalesItemMapping)
#Region "Constructors"
    Public Sub New()
        ' do nothing
    End Sub
    ''' <summary>
    ''' Adds one object per row with the reader left open, then closes it unless already closed.
    ''' Zero rows leaves the list empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Do While reader.Read
            Me.Add(New AccountSalesItemMapping(reader, False))
        Loop
        If Not reader.IsClosed Then reader.Close()
    End Sub
#End Region
#Region "ToBusinessObjectList"
    ''' <summary>
    ''' Builds a new list of the same references upcast to MxBusinessObject. Changes to its
    ''' membership do not affect this list.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
#End Region
End Class

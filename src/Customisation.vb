' Holds Customisation records (an id, a description and a category) and a list that fills itself
' from a data reader. A record comes from a reader row, a dictionary or explicit values. Every
' property setter clears the cached Items dictionary, and the getter rebuilds it from the fields
' on the next read. A shared Empty instance carries the same fallback values the dictionary
' constructor uses.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class CustomisationList
    Inherits List(Of Customisation)

    Public Sub New()
    End Sub


    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        ' Each row becomes one record built with closeAfterRead False. The reader is closed here
        ' only after the loop ends without an exception, so an error while reading leaves closing
        ' to the caller.
        While reader.Read()
            Add(New Customisation(reader, False))
        End While

        If Not reader.IsClosed Then reader.Close()
    End Sub

    ''' <summary> Convert to a list of the base record type, can be used
    '''  to populate a control bound to mx.common.domain.entity for example </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class
<Serializable()> _
Public Class Customisation
    Inherits MxBusinessObject




#Region " Private Fields "
    Private _customisationId As Int32       ' int
    Private _description As String          ' varchar(50)
    Private _category As Int32              ' int
#End Region


#Region " Persisted Properties "
    Public Property CustomisationId() As Int32
        Get
            Return _customisationId
        End Get
        Set(ByVal Value As Int32)
            _customisationId = Value
            ' Clearing the cache makes the next Items read rebuild it; for example, after
            ' CustomisationId = 7 the new dictionary holds 7 under "CustomisationId".
            _items = Nothing
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            _description = Value
            _items = Nothing
        End Set
    End Property

    Public Property Category() As Int32
        Get
            Return _category
        End Get
        Set(ByVal Value As Int32)
            _category = Value
            _items = Nothing
        End Set
    End Property

#End Region


#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal customisationId As Int32, _
                    ByVal description As String, _
                    ByVal category As Int32)
        Me.New()
        _customisationId = customisationId
        _description = description
        _category = category

    End Sub

    ''' <summary>
    ''' Reads the reader's current row without calling Read, so the caller must already have
    ''' advanced it. closeAfterRead defaults to True, and the list constructor passes False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me.New()
        _customisationId = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "CustomisationId", Int32.MinValue)
        ' The Description fallback is Nothing here, while the dictionary constructor and Empty use
        ' String.Empty.
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _category = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "Category", Int32.MinValue)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        Me.New()
        _customisationId = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "CustomisationId", Int32.MinValue)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _category = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "Category", Int32.MinValue)

    End Sub
#End Region


    ''' <summary>
    ''' Cache for Items; it stays Nothing until the first read and is reset by every setter.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built lazily with its keys in field order; the same dictionary object is returned
            ' until a setter clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("CustomisationId", _customisationId)
                _items.Add("Description", _description)
                _items.Add("Category", _category)

            End If
            Return _items
        End Get
    End Property


    Private Shared _empty As Customisation
    Public Shared ReadOnly Property Empty() As Customisation
        Get
            ' Created on first access and kept in the shared field, so later calls return that
            ' same instance.
            If _empty Is Nothing Then
                Dim emptyInstance As New Customisation()
                With emptyInstance
                    .CustomisationId = Int32.MinValue
                    .Description = String.Empty
                    .Category = Int32.MinValue
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
End Class

' Holds one sub-category record in four fields and moves it between data readers, dictionaries, a
' name-keyed Items dictionary and reflection metadata, with a list type for whole result sets.
' Each property setter clears the cached Items dictionary, so Items is rebuilt from the current
' fields on its next read. The reader constructor reads only the row the reader already points at,
' while the list constructor calls Read and passes False so the reader stays open between rows.
' Short.MinValue and empty strings serve as unset markers in Empty and in the fallback arguments.
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

#Region "CheckedListDetailSubCategory"
''' <summary>
''' CheckedListDetailSubCategory is a data entity class.
''' </summary>
<Serializable()> _
Public Class CheckedListDetailSubCategory
    Inherits MxBusinessObject

    ' member variables should be private and in camelCase
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _checkedListDetailSubCategoryID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _checkedListDetailCategoryID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _category As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String


#Region " Public Properties "

    Public Overridable Property CheckedListDetailSubCategoryID() As Short
        Get
            Return _checkedListDetailSubCategoryID
        End Get
        Set(ByVal value As Short)
            _checkedListDetailSubCategoryID = value
            ' Clearing the cache keeps Items consistent. Without it, Items would keep returning
            ' the values captured at its first read; with it, setting this to 5 makes the next
            ' Items read rebuild and map the ID key to 5.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CheckedListDetailCategoryID() As Short
        Get
            Return _checkedListDetailCategoryID
        End Get
        Set(ByVal value As Short)
            _checkedListDetailCategoryID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Category() As String
        Get
            Return _category
        End Get
        Set(ByVal value As String)
            _category = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _items = Nothing
        End Set
    End Property

#End Region

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly rather than through the setters, which is harmless because
    ''' _items is still Nothing on a new instance.
    ''' </summary>
    Public Sub New(ByVal checkedListDetailSubCategoryID As Short, _
                   ByVal checkedListDetailCategoryID As Short, _
                   ByVal category As String, _
                   ByVal description As String)

        _checkedListDetailSubCategoryID = checkedListDetailSubCategoryID
        _checkedListDetailCategoryID = checkedListDetailCategoryID
        _category = category
        _description = description

    End Sub

    ''' <summary>
    ''' Reads the row the reader currently points at and never calls Read, so the caller must
    ''' advance the reader first. The string fallback here is Nothing, whereas the dictionary
    ''' constructor and Empty use String.Empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, _
               Optional ByVal closeAfterRead As Boolean = True)
        _checkedListDetailSubCategoryID = MxDataUtility.TryGetValueFromReader(reader, "CheckedListDetailSubCategoryID", Short.MinValue)
        _checkedListDetailCategoryID = MxDataUtility.TryGetValueFromReader(reader, "CheckedListDetailCategoryID", Short.MinValue)
        _category = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Category", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)

        ' With the default True, the reader is closed after this single row, so callers looping
        ' over rows must pass False, as the list constructor does.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Looks up values by key name. A missing Category becomes String.Empty on this path but
    ''' Nothing on the reader path.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _checkedListDetailSubCategoryID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CheckedListDetailSubCategoryID", Short.MinValue)
        _checkedListDetailCategoryID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CheckedListDetailCategoryID", Short.MinValue)
        _category = MxDataUtility.TryGetValueFromDictionary(dictionary, "Category", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)


    End Sub

    ''' <summary>
    ''' Copies through the property setters, so the new instance builds its own Items dictionary
    ''' rather than sharing the source's cache.
    ''' </summary>
    Public Sub New(ByVal source As CheckedListDetailSubCategory)
        CheckedListDetailSubCategoryID = source.CheckedListDetailSubCategoryID
        CheckedListDetailCategoryID = source.CheckedListDetailCategoryID
        Category = source.Category
        Description = source.Description
    End Sub

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Keys match the property names. The dictionary holds values captured when it was
            ' built, so editing an entry does not change the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("CheckedListDetailSubCategoryID", _checkedListDetailSubCategoryID)
                _items.Add("CheckedListDetailCategoryID", _checkedListDetailCategoryID)
                _items.Add("Category", _category)
                _items.Add("Description", _description)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As CheckedListDetailSubCategory
    Private _items As Dictionary(Of String, Object)

    Public Shared ReadOnly Property Empty() As CheckedListDetailSubCategory
        Get
            ' Created on first access and then returned to every caller as the same object, so a
            ' property set on Empty is seen by all later callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New CheckedListDetailSubCategory()
                With emptyInstance
                    .CheckedListDetailSubCategoryID = Short.MinValue
                    .CheckedListDetailCategoryID = Short.MinValue
                    .Category = String.Empty
                    .Description = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Adds each property, found by name through reflection, in declaration order. If a name does
    ''' not match a public property, GetProperty returns Nothing and that Nothing is added.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim properties = New PropertyInfoCollection()
        Dim type As Type = GetType(CheckedListDetailSubCategory)
        properties.Add(type.GetProperty("CheckedListDetailSubCategoryID"))
        properties.Add(type.GetProperty("CheckedListDetailCategoryID"))
        properties.Add(type.GetProperty("Category"))
        properties.Add(type.GetProperty("Description"))
        Return properties
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
#End Region

#Region "CheckedListDetailSubCategoryList"

''' <summary>
''' CheckedListDetailSubCategoryList is a list of CheckedListDetailSubCategory entities.
''' </summary>
<Serializable()> _
Public Class CheckedListDetailSubCategoryList
    Inherits List(Of CheckedListDetailSubCategory)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds one entity per row until Read returns False, so an empty result set yields an empty
    ''' list. The Finally block still closes the reader if an entity constructor throws, but only
    ''' when closeAfterRead is True and the reader is open. For example, three rows give three
    ''' entities and then one Close.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, _
                   Optional ByVal closeAfterRead As Boolean = True)

        Try
            While reader.Read()
                Add(New CheckedListDetailSubCategory(reader, False))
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
    ''' Check if generic version can be cast to the declared type.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Each entity inherits MxBusinessObject, so the array is accepted as the source. The new
        ' list holds the same entity references, not copies.
        Return New List(Of MxBusinessObject)(ToArray())
    End Function


    Public Function CreateReader() As MxBusinessObjectDataReader(Of CheckedListDetailSubCategory)
        Return New MxBusinessObjectDataReader(Of CheckedListDetailSubCategory)(Me, CheckedListDetailSubCategory.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' Each element passes through the copy constructor, so changing a copied entity leaves the
    ''' original untouched.
    ''' </summary>
    Public Function Copy() As CheckedListDetailSubCategoryList
        Dim c As New CheckedListDetailSubCategoryList()

        For Each instance In Me
            c.Add(New CheckedListDetailSubCategory(instance))
        Next

        Return c
    End Function
End Class
#End Region

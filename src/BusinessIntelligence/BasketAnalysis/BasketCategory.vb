' Defines two row-shaped business objects, basket categories and their named values, and two lists
' that load them from a data reader and hand them back out as a reader. Each object can be filled
' from explicit arguments, the current row of an IDataReader, an IDictionary keyed by column name,
' or another instance. Int32 values get Int32.MinValue as the fallback. Every property setter
' discards the lazily built Items dictionary, so the next read of Items reflects the current
' fields. The list loaders build one object per row with closeAfterRead False and close the reader
' themselves once all rows are read.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Configuration
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports System.Reflection
Imports System.Xml.Serialization
Namespace BusinessIntelligence.BasketAnalysis
<Serializable()> _
Public Class BasketCategory
    Inherits MxBusinessObject

    ''' <summary>
    ''' Cache of field values keyed by column name, built on the first read of Items. Every setter
    ''' sets it back to Nothing, so Nothing means it must be rebuilt.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    
    #Region "Properties"
	Private _basketCategoryId As Int32
    Public Overridable Property BasketCategoryId() As Int32
        Get
            Return _basketCategoryId
        End Get
        Set(ByVal value As Int32)
			_basketCategoryId = value
			' Clearing the cache here keeps Items in step with the field. A new property that
			' skips this would leave Items returning its old value.
			_items = Nothing
		End Set
    End Property


    Private _type As Int32
    Public Overridable Property Type() As Int32
        Get
            Return _type
        End Get
        Set(ByVal value As Int32)
			_type = value
			_items = Nothing
		End Set
    End Property

    Private _parent As Int32
    Public Overridable Property Parent() As Int32
        Get
            Return _parent
        End Get
        Set(ByVal value As Int32)
			_parent = value
			_items = Nothing
		End Set
    End Property

    #End Region

    ''' <summary>
    ''' Type is stored as a plain Int32, so these values are compared by casting. The setter and
    ''' loaders accept any integer, including the Int32.MinValue fallback.
    ''' </summary>
    Public Enum BasketCategoryType As Integer
        Department = 1
        Category = 2
        SubCategory = 3
        Food=4
    End Enum


#Region" Constructor's "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly rather than through the setters. That is enough here, because
    ''' _items is still Nothing on a new instance.
    ''' </summary>
    Public Sub New(ByVal basketCategoryId As Int32, ByVal type As Int32, ByVal parent As Int32)
        Me._basketCategoryId = basketCategoryId
        Me._type = type
        Me._parent = parent
    End Sub

	''' <summary>
	''' Reads only the row the reader is already on and never calls Read, so the caller must advance
	''' it first. With the default closeAfterRead of True the reader is closed after this one row,
	''' which is why the list loaders pass False.
	''' </summary>
	Public Sub New (Byval reader As IDataReader, Optional closeAfterRead As Boolean = True)
        _basketCategoryId = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "BasketCategoryId", Int32.MinValue)
        _type = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "Type", Int32.MinValue)
        _parent = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "Parent", Int32.MinValue)
		
		' close the reader
		If (closeAfterRead) Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Uses the same key names as the reader constructor. A key that is absent gets the
	''' Int32.MinValue fallback, the same value Empty uses.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
        _basketCategoryId = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "BasketCategoryId", Int32.MinValue)
        _type = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "Type", Int32.MinValue)
        _parent = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "Parent", Int32.MinValue)

	End Sub

	''' <summary>
	''' Copies through the setters, which also reset _items, so the new instance builds its own
	''' cache rather than sharing the source's.
	''' </summary>
	Public Sub New(ByVal source As BasketCategory)
        Me.BasketCategoryId = source.BasketCategoryId
        Me.Type = source.Type
        Me.Parent = source.Parent
	End Sub

	#End Region

	#Region " Base Class Property Overrides "

	''' <summary>
	''' XmlIgnore keeps this derived dictionary out of XML serialization. Example: after Parent = 5
	''' the cache is cleared, and the next read rebuilds it with "Parent" mapped to 5.
	''' </summary>
	<XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("BasketCategoryId", _basketCategoryId)
                _items.Add("Type", _type)
                _items.Add("Parent", _parent)
			End If
			Return _items
		End Get
	End Property
	#End Region

    ''' <summary>
    ''' Shared sentinel, created on first access with every field set to Int32.MinValue, matching
    ''' the loaders' fallback. Every caller receives the same instance and its setters are public,
    ''' so changing it changes it for all callers.
    ''' </summary>
    Private Shared _empty As BasketCategory
    Public Shared ReadOnly Property Empty() As BasketCategory
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New BasketCategory
                With emptyInstance
                    .BasketCategoryId = Int32.MinValue
                    .Type = Int32.MinValue
                    .Parent = Int32.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

	#Region " Property Functions "
    
    ''' <summary>
    ''' Builds the column list by reflection in a fixed order: BasketCategoryId, Type, Parent. Each
    ''' string must match a property name exactly, because GetProperty returns Nothing for a name it
    ''' cannot find.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim columns As New PropertyInfoCollection
        Dim objectType As System.Type = GetType(BasketCategory)

        ' add columns to the collection
        columns.Add(objectType.GetProperty("BasketCategoryId"))
        columns.Add(objectType.GetProperty("Type"))
        columns.Add(objectType.GetProperty("Parent"))

        Return columns

    End Function
    ''' <summary>
    ''' Returns the same list as PropertyInformation. CreateReader in BasketCategoryList relies on
    ''' it to describe the columns it exposes.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return BasketCategory.PropertyInformation
    End Function
    #End Region

End Class

<Serializable()> _
Public Class BasketCategoryValues
    Inherits MxBusinessObject

    ''' <summary>
    ''' Same cache rule as in BasketCategory: built on the first read of Items and cleared by every
    ''' setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    #Region "Properties"
    Private _basketCategoryValuesId As Int32
    Public Overridable Property BasketCategoryValuesId() As Int32
        Get
            Return _basketCategoryValuesId
        End Get
        Set(ByVal value As Int32)
            _basketCategoryValuesId = value
            _items = Nothing
        End Set
    End Property

    Private _basketCategoryId As Int32
    Public Overridable Property BasketCategoryId() As Int32
        Get
            Return _basketCategoryId
        End Get
        Set(ByVal value As Int32)
            _basketCategoryId = value
            _items = Nothing
        End Set
    End Property

    Private _parent As Int32
    Public Overridable Property Parent() As Int32
        Get
            Return _parent
        End Get
        Set(ByVal value As Int32)
            _parent = value
            _items = Nothing
        End Set
    End Property

    Private _name As String
    Public Overridable Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            _items = Nothing
        End Set
    End Property

    Private _childCount As Int32
    ''' <summary>
    ''' Lower-case name kept as is. The string "childCount" is repeated in the reader, dictionary,
    ''' Items and reflection code, so renaming the property means changing all of them.
    ''' </summary>
    Public Overridable Property childCount() As Int32
        Get
            Return _childCount
        End Get
        Set(ByVal value As Int32)
            _childCount = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region " Constructor's "
    Public Sub New()
    End Sub

    Public Sub New(ByVal basketCategoryValuesId As Int32, ByVal basketCategoryId As Int32, ByVal parent As Int32, ByVal name As String, ByVal childCount As Int32)
        Me._basketCategoryValuesId = basketCategoryValuesId
        Me._basketCategoryId = basketCategoryId
        Me._parent = parent
        Me._name = name
        Me._childCount = childCount
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _basketCategoryValuesId = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "BasketCategoryValuesId", Int32.MinValue)
        _basketCategoryId = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "BasketCategoryId", Int32.MinValue)
        _parent = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "Parent", Int32.MinValue)
        ' Name falls back to Nothing here. The dictionary constructor and Empty use String.Empty
        ' instead, so code comparing names must allow for both.
        _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        _childCount = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "childCount", Int32.MinValue)

        ' close the reader
        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _basketCategoryValuesId = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "BasketCategoryValuesId", Int32.MinValue)
        _basketCategoryId = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "BasketCategoryId", Int32.MinValue)
        _parent = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "Parent", Int32.MinValue)
        ' The String.Empty fallback here differs from the reader constructor's Nothing for the
        ' same column.
        _name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
        _childCount = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "childCount", Int32.MinValue)

    End Sub

    ''' <summary>
    ''' Goes through the setters, so the copy starts with a cleared cache. Every field is a value
    ''' type or a string, so the copy shares nothing the original can change.
    ''' </summary>
    Public Sub New(ByVal source As BasketCategoryValues)
        Me.BasketCategoryValuesId = source.BasketCategoryValuesId
        Me.BasketCategoryId = source.BasketCategoryId
        Me.Parent = source.Parent
        Me.Name = source.Name
        Me.childCount = source.childCount
    End Sub

#End Region

#Region " Base Class Property Overrides "

    ''' <summary>
    ''' Keys match the reader column names, including the lower-case "childCount", so consumers can
    ''' look values up by column.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("BasketCategoryValuesId", _basketCategoryValuesId)
                _items.Add("BasketCategoryId", _basketCategoryId)
                _items.Add("Parent", _parent)
                _items.Add("Name", _name)
                _items.Add("childCount", _childCount)
            End If
            Return _items
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Shared sentinel: Int32.MinValue for the numbers and String.Empty for Name. It is one
    ''' instance for every caller, so its values should not be changed.
    ''' </summary>
    Private Shared _empty As BasketCategoryValues
    Public Shared ReadOnly Property Empty() As BasketCategoryValues
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New BasketCategoryValues
                With emptyInstance
                    .BasketCategoryValuesId = Int32.MinValue
                    .BasketCategoryId = Int32.MinValue
                    .Parent = Int32.MinValue
                    .Name = String.Empty
                    .childCount = Int32.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#Region " Property Functions "

    ''' <summary>
    ''' Fixed column order: BasketCategoryValuesId, BasketCategoryId, Parent, Name, childCount. Each
    ''' name must match a property exactly or GetProperty yields Nothing.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim columns As New PropertyInfoCollection
        Dim objectType As Type = GetType(BasketCategoryValues)

        ' add columns to the collection
        columns.Add(objectType.GetProperty("BasketCategoryValuesId"))
        columns.Add(objectType.GetProperty("BasketCategoryId"))
        columns.Add(objectType.GetProperty("Parent"))
        columns.Add(objectType.GetProperty("Name"))
        columns.Add(objectType.GetProperty("childCount"))

        Return columns

    End Function
    ''' <summary>
    ''' Delegates to PropertyInformation so CreateReader and any other consumer share one column
    ''' order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return BasketCategoryValues.PropertyInformation
    End Function
#End Region

End Class

<Serializable()> _
Public Class BasketCategoryValuesList
    Inherits List(Of BasketCategoryValues)

    Public Sub New()
        ' Empty constructor
    End Sub

    ''' <summary>
    ''' Calls Read once per row and builds each item with closeAfterRead False, so the reader stays
    ''' open between rows. The Finally closes it only when closeAfterRead is True and it is still
    ''' open, even if building a row throws. An empty result set gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read
                Me.Add(New BasketCategoryValues(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the element references into a new list typed as the base class. The items themselves
    ''' are not cloned, so edits through either list reach the same objects.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(MyBase.ToArray())
    End Function

    ''' <summary>
    ''' Wraps this list in a reader that exposes the properties in ReaderPropertyInformation order.
    ''' Any later change to the list is read through the same list instance.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of BasketCategoryValues)
        Return New MxBusinessObjectDataReader(Of BasketCategoryValues)(Me, BasketCategoryValues.ReaderPropertyInformation())
    End Function
    ''' <summary>
    ''' Builds each element with the copy constructor, so editing an item in the copy leaves the
    ''' original list's items unchanged.
    ''' </summary>
    Public Function Copy() As BasketCategoryValuesList

        Dim copyList As New BasketCategoryValuesList
        For Each item As BasketCategoryValues In Me
            copyList.Add(New BasketCategoryValues(item))
        Next

        Return copyList
    End Function
End Class

''' <summary>
''' Mirrors BasketCategoryValuesList for BasketCategory: the same row-by-row loading with the reader
''' kept open, the same closing rule in Finally, and the same copy behaviour.
''' </summary>
<Serializable()> _
Public Class BasketCategoryList
    Inherits List(Of BasketCategory)

    Public Sub New()
        ' Empty constructor
    End Sub

    ''' <summary>
    ''' Each row goes through the BasketCategory reader constructor with closeAfterRead False. Only
    ''' after the loop, or after an exception, is the reader closed, and only when closeAfterRead is
    ''' True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read
                Me.Add(New BasketCategory(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(MyBase.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of BasketCategory)
        Return New MxBusinessObjectDataReader(Of BasketCategory)(Me, BasketCategory.ReaderPropertyInformation())
    End Function
    Public Function Copy() As BasketCategoryList

        Dim copyList As New BasketCategoryList
        For Each item As BasketCategory In Me
            copyList.Add(New BasketCategory(item))
        Next

        Return copyList
    End Function
End Class
End Namespace

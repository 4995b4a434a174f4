' Holds one row made of a key and name plus four numbered pairs of category value id and name,
' along with a list type that loads and copies such rows. The four pairs are separate fields, not
' an array. Every place that handles them (the constructors, Items, Empty and PropertyInformation)
' lists them as id then name, for slot 1 through slot 4. Each setter clears a cached dictionary of
' field values, which Items rebuilds on demand. PropertyInformation supplies the reflected
' property list that the list type passes to MxBusinessObjectDataReader.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Linq
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace BusinessIntelligence.BasketAnalysis
#Region "BasketCategoryValueListItem"
    ''' <summary>
    ''' Serializable allows the runtime's binary serialization, which writes every field, including
    ''' the cached Items dictionary when it is present.
    ''' </summary>
    <Serializable()> _
    Public Class BasketCategoryValueListItem
        Inherits MxBusinessObject

#Region "Constructors"

        ''' <summary>
        ''' Leaves Key and the ids at 0 and the names at Nothing, unlike Empty, which uses
        ''' Integer.MinValue and String.Empty.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Takes the ten values in the same id-then-name order as the properties. All arguments are
        ''' positional, so swapping two Integer or two String arguments still compiles.
        ''' </summary>
        Public Sub New(ByVal key As Integer, ByVal name As String, ByVal basketCategoryValuesId1 As Integer, ByVal name1 As String, ByVal basketCategoryValuesId2 As Integer, ByVal name2 As String, ByVal basketCategoryValuesId3 As Integer, ByVal name3 As String, ByVal basketCategoryValuesId4 As Integer, ByVal name4 As String)
            Me._key = key
            Me._name = name
            Me._basketCategoryValuesId1 = basketCategoryValuesId1
            Me._name1 = name1
            Me._basketCategoryValuesId2 = basketCategoryValuesId2
            Me._name2 = name2
            Me._basketCategoryValuesId3 = basketCategoryValuesId3
            Me._name3 = name3
            Me._basketCategoryValuesId4 = basketCategoryValuesId4
            Me._name4 = name4
        End Sub

        ''' <summary>
        ''' Reads the current row only, so the caller must already have called Read. Columns are
        ''' looked up by the property names, so a query feeding this constructor needs columns with
        ''' exactly those names for the values to come through. Id columns default to
        ''' Integer.MinValue and name columns to Nothing.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            Me._key = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Key", Integer.MinValue)
            Me._name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
            Me._basketCategoryValuesId1 = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "BasketCategoryValuesId1", Integer.MinValue)
            Me._name1 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name1", Nothing)
            Me._basketCategoryValuesId2 = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "BasketCategoryValuesId2", Integer.MinValue)
            Me._name2 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name2", Nothing)
            Me._basketCategoryValuesId3 = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "BasketCategoryValuesId3", Integer.MinValue)
            Me._name3 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name3", Nothing)
            Me._basketCategoryValuesId4 = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "BasketCategoryValuesId4", Integer.MinValue)
            Me._name4 = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name4", Nothing)
            ' True by default, which closes the reader after one row. The list constructor passes
            ' False so it can keep reading.
            If closeAfterRead Then
                ' close the reader
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Uses the same keys that Items produces. Name entries default to String.Empty here, while
        ''' the reader constructor defaults them to Nothing, so code that compares names should
        ''' allow for both.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me._key = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Key", Integer.MinValue)
            Me._name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
            Me._basketCategoryValuesId1 = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "BasketCategoryValuesId1", Integer.MinValue)
            Me._name1 = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name1", String.Empty)
            Me._basketCategoryValuesId2 = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "BasketCategoryValuesId2", Integer.MinValue)
            Me._name2 = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name2", String.Empty)
            Me._basketCategoryValuesId3 = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "BasketCategoryValuesId3", Integer.MinValue)
            Me._name3 = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name3", String.Empty)
            Me._basketCategoryValuesId4 = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "BasketCategoryValuesId4", Integer.MinValue)
            Me._name4 = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name4", String.Empty)
        End Sub

        ''' <summary>
        ''' Copies through the overridable properties, so each assignment also clears this object's
        ''' Items cache.
        ''' </summary>
        Public Sub New(ByVal source As BasketCategoryValueListItem)
            Me.Key = source.Key
            Me.Name = source.Name
            Me.BasketCategoryValuesId1 = source.BasketCategoryValuesId1
            Me.Name1 = source.Name1
            Me.BasketCategoryValuesId2 = source.BasketCategoryValuesId2
            Me.Name2 = source.Name2
            Me.BasketCategoryValuesId3 = source.BasketCategoryValuesId3
            Me.Name3 = source.Name3
            Me.BasketCategoryValuesId4 = source.BasketCategoryValuesId4
            Me.Name4 = source.Name4
        End Sub
#End Region

#Region "Properties"
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _key As Integer
        Public Overridable Property Key As Integer
            Get
                Return Me._key
            End Get
            Set(ByVal value As Integer)
                Me._key = value
                ' Every setter in this class drops the cache this way. Without it, Items would
                ' keep returning the values from before the change.
                Me._items = Nothing
            End Set
        End Property

        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _name As String
        Public Overridable Property Name As String
            Get
                Return Me._name
            End Get
            Set(ByVal value As String)
                Me._name = value
                Me._items = Nothing
            End Set
        End Property

        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _basketCategoryValuesId1 As Integer
        Public Overridable Property BasketCategoryValuesId1 As Integer
            Get
                Return Me._basketCategoryValuesId1
            End Get
            Set(ByVal value As Integer)
                Me._basketCategoryValuesId1 = value
                Me._items = Nothing
            End Set
        End Property


        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _name1 As String
        Public Overridable Property Name1 As String
            Get
                Return Me._name1
            End Get
            Set(ByVal value As String)
                Me._name1 = value
                Me._items = Nothing
            End Set
        End Property

        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _basketCategoryValuesId2 As Integer
        Public Overridable Property BasketCategoryValuesId2 As Integer
            Get
                Return Me._basketCategoryValuesId2
            End Get
            Set(ByVal value As Integer)
                Me._basketCategoryValuesId2 = value
                Me._items = Nothing
            End Set
        End Property


        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _name2 As String
        Public Overridable Property Name2 As String
            Get
                Return Me._name2
            End Get
            Set(ByVal value As String)
                Me._name2 = value
                Me._items = Nothing
            End Set
        End Property

        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _basketCategoryValuesId3 As Integer
        Public Overridable Property BasketCategoryValuesId3 As Integer
            Get
                Return Me._basketCategoryValuesId3
            End Get
            Set(ByVal value As Integer)
                Me._basketCategoryValuesId3 = value
                Me._items = Nothing
            End Set
        End Property


        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _name3 As String
        Public Overridable Property Name3 As String
            Get
                Return Me._name3
            End Get
            Set(ByVal value As String)
                Me._name3 = value
                Me._items = Nothing
            End Set
        End Property

        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _basketCategoryValuesId4 As Integer
        Public Overridable Property BasketCategoryValuesId4 As Integer
            Get
                Return Me._basketCategoryValuesId4
            End Get
            Set(ByVal value As Integer)
                Me._basketCategoryValuesId4 = value
                Me._items = Nothing
            End Set
        End Property


        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _name4 As String
        Public Overridable Property Name4 As String
            Get
                Return Me._name4
            End Get
            Set(ByVal value As String)
                Me._name4 = value
                Me._items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Snapshot of the ten field values keyed by property name, or Nothing after a setter has
        ''' invalidated it.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' XmlIgnore keeps this computed dictionary out of XML serialization.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
            Get
                ' The dictionary is rebuilt only when it is Nothing. For example, setting Name2
                ' clears the cache, and the next read returns a new dictionary whose "Name2" entry
                ' holds the new value while the other nine entries are re-read from their fields.
                ' Values are copied in, so editing the returned dictionary does not change the
                ' properties.
                If Me._items Is Nothing Then
                    Me._items = New Dictionary(Of String, Object)
                    Me._items.Add("Key", Me._key)
                    Me._items.Add("Name", Me._name)
                    Me._items.Add("BasketCategoryValuesId1", Me._basketCategoryValuesId1)
                    Me._items.Add("Name1", Me._name1)
                    Me._items.Add("BasketCategoryValuesId2", Me._basketCategoryValuesId2)
                    Me._items.Add("Name2", Me._name2)
                    Me._items.Add("BasketCategoryValuesId3", Me._basketCategoryValuesId3)
                    Me._items.Add("Name3", Me._name3)
                    Me._items.Add("BasketCategoryValuesId4", Me._basketCategoryValuesId4)
                    Me._items.Add("Name4", Me._name4)
                End If
                Return Me._items
            End Get
        End Property

        ''' <summary>
        ''' One shared instance, created on the first read of Empty.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private Shared _empty As BasketCategoryValueListItem

        Public Shared ReadOnly Property Empty As BasketCategoryValueListItem
            Get
                ' Later calls return that same object, so a change made to it through any
                ' reference stays visible to all later callers. For example,
                ' Empty.BasketCategoryValuesId3 is Integer.MinValue and Empty.Name3 is
                ' String.Empty.
                If _empty Is Nothing Then
                    Dim emptyInstance As New BasketCategoryValueListItem
                    With emptyInstance
                        .Key = Integer.MinValue
                        .Name = String.Empty
                        .BasketCategoryValuesId1 = Integer.MinValue
                        .Name1 = String.Empty
                        .BasketCategoryValuesId2 = Integer.MinValue
                        .Name2 = String.Empty
                        .BasketCategoryValuesId3 = Integer.MinValue
                        .Name3 = String.Empty
                        .BasketCategoryValuesId4 = Integer.MinValue
                        .Name4 = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region "Methods"
        ''' <summary>
        ''' Creates a fresh collection on each call, reflecting each property by its name string in
        ''' the interleaved id-then-name order. A renamed property must be renamed here too, or
        ''' GetProperty yields Nothing for it.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim pics As PropertyInfoCollection = New PropertyInfoCollection
            Dim type As Type = GetType(BasketCategoryValueListItem)
            pics.Add(type.GetProperty("Key"))
            pics.Add(type.GetProperty("Name"))
            pics.Add(type.GetProperty("BasketCategoryValuesId1"))
            pics.Add(type.GetProperty("Name1"))
            pics.Add(type.GetProperty("BasketCategoryValuesId2"))
            pics.Add(type.GetProperty("Name2"))
            pics.Add(type.GetProperty("BasketCategoryValuesId3"))
            pics.Add(type.GetProperty("Name3"))
            pics.Add(type.GetProperty("BasketCategoryValuesId4"))
            pics.Add(type.GetProperty("Name4"))
            Return pics
        End Function

        ''' <summary>
        ''' Returns the same collection as PropertyInformation, and it is what CreateReader passes
        ''' along.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region


    End Class
#End Region

#Region "BasketCategoryValueListItemList"
    ''' <summary>
    ''' List of items that can be loaded from a reader, converted by reference, or copied item by
    ''' item.
    ''' </summary>
    <Serializable()> _
    Public Class BasketCategoryValueListItemList
        Inherits System.Collections.Generic.List(Of BasketCategoryValueListItem)

#Region "Constructors"
        ''' <summary>
        ''' Creates an empty list, which is filled through the inherited Add or AddRange.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Loops on Read and creates each item with closeAfterRead set to False, so the reader
        ''' stays open between rows. No rows gives an empty list.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            Try
                While reader.Read
                    MyBase.Add(New BasketCategoryValueListItem(reader, False))
                End While
            Finally
                ' This Finally block also runs if a row fails to load. It closes the reader only
                ' when the reader is still open and closeAfterRead is True, and otherwise leaves
                ' it to the caller.
                If reader.IsClosed Then
                Else
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub
#End Region

#Region "Methods"

        ''' <summary>
        ''' Builds a new list over the same item objects, since ToArray copies references only. Use
        ''' Copy when independent items are needed.
        ''' </summary>
        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            Return New List(Of MxBusinessObject)(Me.ToArray)
        End Function

        ''' <summary>
        ''' Passes this list and the ReaderPropertyInformation collection to
        ''' MxBusinessObjectDataReader, so a property added to the item type needs a matching entry
        ''' in PropertyInformation to be handed over.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of BasketCategoryValueListItem)
            Return New MxBusinessObjectDataReader(Of BasketCategoryValueListItem)(Me, BasketCategoryValueListItem.ReaderPropertyInformation())
        End Function

        ''' <summary>
        ''' Creates a new item for each entry through the copy constructor, so later edits to either
        ''' list's items do not affect the other.
        ''' </summary>
        Public Function Copy() As BasketCategoryValueListItemList
            Dim list As New BasketCategoryValueListItemList
            For Each item As BasketCategoryValueListItem In Me
                list.Add(New BasketCategoryValueListItem(item))
            Next
            Return list
        End Function

#End Region
    End Class
#End Region

End Namespace

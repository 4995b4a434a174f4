' Represents one filter group (its id, a parent id, a join type and an order), and FilterGroupList
' loads groups from a data reader. Besides the stored fields, a group holds an in-memory
' ChildElements list that mixes conditions and nested groups through IOrderedFilterObject, forming
' a tree that GetFilterConditionCount walks. Each stored-field setter clears the cached Items
' dictionary, so Items is rebuilt on its next read. ChildElements is not part of Items,
' PropertyInformation or the copy constructor, so reflecting or copying a group leaves its
' children behind.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace BusinessIntelligence.Filter

#Region "FilterGroup"

    ''' <summary>
    ''' Implements IOrderedFilterObject so a group can sit beside conditions in another group's
    ''' ChildElements.
    ''' </summary>
    <Serializable()> _
    Public Class FilterGroup
        Inherits MxBusinessObject
        Implements Brinofen.BusinessObjects.BusinessIntelligence.Filter.IOrderedFilterObject

#Region "Private Members"

        ''' <summary>
        ''' The backing fields are hidden from the debugger's variable view, so inspect them through
        ''' the properties.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _filterGroupId As Integer
        ''' <summary>
        ''' Holds another group's FilterGroupId. Nothing in this class resolves it, so placing a
        ''' group into its parent's ChildElements is left to the caller.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _parentId As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _joinType As FilterGroupJoinType
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _order As Integer
        ''' <summary>
        ''' Filled on first read of Empty and shared by all callers afterwards.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As FilterGroup
        ''' <summary>
        ''' Cached snapshot for Items. It is reset to Nothing by each stored-field setter, but not
        ''' by ChildElements.
        ''' </summary>
        Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Initializes a new instance of the FilterGroup class.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Initializes a new instance of the FilterGroup class.
        ''' </summary>
        Public Sub New(ByVal filterGroupId As Integer, _
            ByVal parentId As Integer, _
            ByVal joinType As FilterGroupJoinType, _
            ByVal order As Integer)

            ' Fields are set directly; a new object has no Items cache yet to clear.
            _filterGroupId = filterGroupId
            _parentId = parentId
            _joinType = joinType
            _order = order

        End Sub
        ''' <summary>
        ''' Initializes a new instance of the FilterGroup class.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)

            ' Reads the row the reader is currently on, with Integer.MinValue as the fallback for
            ' ids and Order.
            _filterGroupId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "FilterGroupId", Integer.MinValue)
            _parentId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ParentId", Integer.MinValue)
            ' The fallback is the value 0 cast to FilterGroupJoinType.
            _joinType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "JoinType", CType(0, FilterGroupJoinType))
            _order = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Order", Integer.MinValue)

            ' FilterGroupList passes False here so its Read loop can continue on the same reader.
            If closeAfterRead Then
                reader.Close()
            End If

        End Sub
        ''' <summary>
        ''' Initializes a new instance of the FilterGroup class.
        ''' </summary>
        Public Sub New(ByVal dictionary As System.Collections.IDictionary)

            ' The keys match the property names that Items writes.
            _filterGroupId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "FilterGroupId", Integer.MinValue)
            _parentId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ParentId", Integer.MinValue)
            _joinType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "JoinType", CType(0, FilterGroupJoinType))
            _order = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Order", Integer.MinValue)

        End Sub
        ''' <summary>
        ''' Initializes a new instance of the FilterGroup class.
        ''' </summary>
        Public Sub New(ByVal source As FilterGroup)

            ' Copies only the four stored fields through the setters. The new group starts with
            ' its own empty ChildElements list from the field initializer, so children are not
            ' carried over.
            FilterGroupId = source.FilterGroupId
            ParentId = source.ParentId
            JoinType = source.JoinType
            Order = source.Order

        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Each setter in this region stores the value and then clears _items so Items reflects the
        ''' change.
        ''' </summary>
        Public Overridable Property FilterGroupId() As Integer
            Get
                Return _filterGroupId
            End Get
            Set(ByVal value As Integer)
                _filterGroupId = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ParentId() As Integer
            Get
                Return _parentId
            End Get
            Set(ByVal value As Integer)
                _parentId = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property JoinType() As FilterGroupJoinType
            Get
                Return _joinType
            End Get
            Set(ByVal value As FilterGroupJoinType)
                _joinType = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Order() As Integer
            Get
                Return _order
            End Get
            Set(ByVal value As Integer)
                _order = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Dictionary of all the properties of this business object
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get

                ' Built on the first read after a change, then returned as the same cached
                ' instance until a setter clears it.
                If _items Is Nothing Then
                    _items = New System.Collections.Generic.Dictionary(Of String, Object)
                    _items.Add("FilterGroupId", _filterGroupId)
                    _items.Add("ParentId", _parentId)
                    _items.Add("JoinType", _joinType)
                    _items.Add("Order", _order)
                End If

                Return _items

            End Get
        End Property

        ''' <summary>
        ''' Singleton property for an Empty instance of FilterGroup
        ''' </summary>
        Public Shared ReadOnly Property Empty() As FilterGroup
            Get
                ' Lazily created and shared: every call returns this one mutable instance, so
                ' changing it affects all later callers.
                If _empty Is Nothing Then
                    Dim emptyInstance As New FilterGroup
                    With emptyInstance
                        ' Integer.MinValue marks unset ids and order, while New() leaves them at
                        ' 0.
                        .FilterGroupId = Integer.MinValue
                        .ParentId = Integer.MinValue
                        .JoinType = CType(0, FilterGroupJoinType)
                        .Order = Integer.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        ''' <summary>
        ''' Reflection lookup by name; GetProperty gives Nothing for a name that no longer matches a
        ''' public property.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim result As New RENVATEC.Utilities.PropertyInfoCollection()
            Dim this As Type = GetType(FilterGroup)

            result.Add(this.GetProperty("FilterGroupId"))
            result.Add(this.GetProperty("ParentId"))
            result.Add(this.GetProperty("JoinType"))
            result.Add(this.GetProperty("Order"))

            Return result
        End Function
        ''' <summary>
        ''' The same set as PropertyInformation, used by FilterGroupList.CreateReader.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

#Region "Business Logic"

        ''' <summary>
        ''' Order number used to properly sort child of this group (mixed mode - filtertions mixed with groups)
        ''' </summary>
        Public ReadOnly Property FilterObjectOrder As Integer Implements IOrderedFilterObject.FilterObjectOrder
            Get
                ' Returns Order unchanged, the same key a FilterCondition exposes, so groups and
                ' conditions share one ordering scale.
                Return Me.Order
            End Get
        End Property


        ''' <summary>
        ''' The field initializer runs before any constructor body, so every constructor, including
        ''' the reader and copy ones, starts with an empty list.
        ''' </summary>
        Dim _childElements As New List(Of IOrderedFilterObject)

        ''' <summary>
        ''' Group (or conditions) children of this group
        ''' </summary>
        Public Property ChildElements As System.Collections.Generic.List(Of IOrderedFilterObject)
            Get
                Return _childElements
            End Get
            Set(value As System.Collections.Generic.List(Of IOrderedFilterObject))
                ' Replaces the list reference and may set it to Nothing; AddChild and
                ' GetFilterConditionCount both handle that case.
                _childElements = value
            End Set
        End Property

        ''' <summary>
        ''' Add a child (group or condition) to this group
        ''' </summary>
        ''' <param name="child">child object</param>
        Public Sub AddChild(ByRef child As IOrderedFilterObject)
            ' Recreates the list if the setter left it Nothing, so adding still works afterwards.
            If _childElements Is Nothing Then _childElements = New List(Of IOrderedFilterObject)
            ' Appends at the end without consulting FilterObjectOrder or checking for duplicates,
            ' so the same child can be added twice.
            _childElements.Add(child)
        End Sub

        ''' <summary>
        ''' Return count of the children, if recursive option uused (true) the filter conditions is accumulated recursively, otherwise only direct child conditions are counted
        ''' </summary>
        ''' <param name="recursive">if true the filter conditions is accumulated recursively, otherwise only direct child conditions are counted</param>
        ''' <returns></returns>
        Public Function GetFilterConditionCount(recursive As Boolean) As Integer
            ' A missing or empty child list counts as 0.
            If Me.ChildElements Is Nothing OrElse Me.ChildElements.Count = 0 Then Return 0
            Dim count As Integer = 0
            For Each child As IOrderedFilterObject In Me.ChildElements
                ' Nested groups are descended into only when recursive is True, and a group never
                ' counts itself. For example, children [condition, group holding two conditions,
                ' condition] give 4 when recursive and 2 when not.
                If (recursive AndAlso TypeOf child Is FilterGroup) Then
                    count += DirectCast(child, FilterGroup).GetFilterConditionCount(recursive)
                ElseIf (TypeOf child Is FilterCondition) Then
                    count += 1
                End If
            Next
            Return count
        End Function

#End Region

    End Class

#End Region

#Region "FilterGroupList"

    ''' <summary>
    ''' Typed list of groups with reader loading, conversion and copying helpers.
    ''' </summary>
    <Serializable()> _
    Public Class FilterGroupList
        Inherits System.Collections.Generic.List(Of FilterGroup)

        ''' <summary>
        ''' Initializes a new instance of the FilterGroupList class.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Initializes a new instance of the FilterGroupList class.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            ' Try/Finally applies the close rule even if a row fails to load.
            Try
                While reader.Read
                    ' Passes False so the row constructor leaves the reader open for the next
                    ' Read.
                    Me.Add(New FilterGroup(reader, False))
                End While
            Finally
                ' Closes only when asked and not already closed; otherwise the caller keeps the
                ' reader.
                If reader.IsClosed = False Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
            ' Copies references only, so the groups are shared with this list.
            Return New System.Collections.Generic.List(Of MxBusinessObject)(Me.ToArray)
        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of FilterGroup)
            ' Pairs this list with the property set from ReaderPropertyInformation.
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of FilterGroup)(Me, FilterGroup.ReaderPropertyInformation())
        End Function

        ''' <summary>
        ''' Returns a deep copy of this list.
        ''' </summary>
        Public Function Copy() As FilterGroupList
            ' Uses the copy constructor, so each cloned group has an empty ChildElements list even
            ' when the original had children.
            Dim clone As New FilterGroupList
            For Each item As FilterGroup In Me
                clone.Add(New FilterGroup(item))
            Next
            Return clone
        End Function
    End Class

#End Region


#Region "BackLog"
#Region "Business Logic"
#End Region

#End Region

End Namespace

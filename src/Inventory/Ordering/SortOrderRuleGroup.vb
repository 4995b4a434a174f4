' Sorts a list of entities by a prioritised set of column rules. A vendor's own rule list, looked
' up by vendor id in SortOrderCollection, is used when it exists and is non-empty; otherwise
' DefaultSort is used. ApplySort records the vendor id, picks the rule list, orders it by
' Sequence, and stores it in a field. List.Sort then calls DoSort, which reads that field, so the
' field must be set before any comparison runs. The group loads its two settings from a reader or
' a dictionary and reports them through Items and PropertyInformation.
Imports System.Data
Imports System.Linq
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.BusinessObjects.BaseSystem.Rules

Namespace Inventory.Ordering

    <Serializable()> _
    Public Class SortOrderRuleGroup
        Inherits RuleGroupBase

        ''' <summary>
        ''' This is written by every ApplySort call. The overload that takes no vendor stores 0.
        ''' </summary>
        Private _vendorId As Nullable(Of Long)
        ''' <summary>
        ''' Holds the rules chosen by the most recent ApplySort. DoSort reads them during the sort.
        ''' </summary>
        Private _sortOrderList As SortOrderList = Nothing

        Public Sub ApplySort(Of T As EntityBase)(ByVal collectionToSort As List(Of T))
            ' With vendor 0, the default sort is used unless SortOrderCollection has an entry
            ' keyed "0" with at least one rule.
            Me.ApplySort(collectionToSort, 0L)
        End Sub

        Public Sub ApplySort(Of T As EntityBase)(ByVal collectionToSort As List(Of T), ByVal vendorId As Long)
            _vendorId = vendorId
            _sortOrderList = SortCollection()
            ' When there are no rules, the list is left in its current order.
            If _sortOrderList IsNot Nothing AndAlso _sortOrderList.Count > 0 Then
                collectionToSort.Sort(AddressOf Me.DoSort(Of T))
            End If
        End Sub

        ''' <summary>
        ''' An empty vendor rule list falls through to DefaultSort. The chosen list is sorted in
        ''' place, so the stored SortOrderList itself ends up reordered by Sequence.
        ''' </summary>
        Private Function SortCollection() As SortOrderList
            Dim result As SortOrderList = Nothing
            If _vendorId.HasValue AndAlso _
                SortOrderCollection.Contains(_vendorId.Value.ToString) AndAlso _
                SortOrderCollection.Item(_vendorId.Value.ToString).SortRule.Count > 0 Then
                result = SortOrderCollection.Item(_vendorId.Value.ToString).SortRule
            Else
                result = DefaultSort
            End If

            If result IsNot Nothing Then
                result.Sort(AddressOf SortBySequence)
            End If

            Return result
        End Function

        ''' <summary>
        ''' Walks the rules in Sequence order and compares the values stored under each rule's
        ''' column name in the two entities' Items. The first pair of comparable values that differ
        ''' decides the result, negated for descending. If only one side has a comparable value,
        ''' that side sorts first whatever SortAsc says. A rule where neither side has a value is
        ''' skipped. Example: Group ascending, then ItemCode descending, with both entities in group
        ''' "A" and codes "X1" and "X2": Group ties, then -1 times -1 gives 1, so X2 sorts first.
        ''' </summary>
        Private Function DoSort(Of T As EntityBase)(ByVal xt As T, ByVal yt As T) As Integer

            Dim x As EntityBase = TryCast(xt, EntityBase)
            Dim y As EntityBase = TryCast(yt, EntityBase)

            Dim result As Integer = 0

            For Each col As SortOrder In _sortOrderList
                Dim xValue As IComparable = Nothing
                Dim yValue As IComparable = Nothing
                Dim key As String = col.ColumnName.ToString

                If x.Items.ContainsKey(key) AndAlso TypeOf x.Items.Item(key) Is IComparable Then
                    xValue = DirectCast(x.Items.Item(key), IComparable)
                End If

                If y.Items.ContainsKey(key) AndAlso TypeOf y.Items.Item(key) Is IComparable Then
                    yValue = DirectCast(y.Items.Item(key), IComparable)
                End If

                If xValue IsNot Nothing AndAlso yValue IsNot Nothing Then
                    Dim sortOrderAsInt As Integer = If(col.SortAsc, 1, -1)

                    ' Equal values fall through to the next rule, so later rules only break ties.
                    If xValue.CompareTo(yValue) = 0 Then Continue For

                    result = (xValue.CompareTo(yValue) * sortOrderAsInt)
                    Exit For

                ElseIf xValue Is Nothing AndAlso yValue IsNot Nothing Then
                    ' Only y has a value, so x sorts after y.
                    result = 1
                    Exit For
                ElseIf xValue IsNot Nothing AndAlso yValue Is Nothing Then
                    result = -1
                    Exit For
                End If

            Next

            ' The result is 0 when every rule ties or neither side has a value. List.Sort is not
            ' stable, so such entities may change their relative order.
            Return result
        End Function

        Private Function SortBySequence(ByVal x As SortOrder, ByVal y As SortOrder) As Int32
            Return x.Sequence.CompareTo(y.Sequence)
        End Function

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built lazily from the current fields and cached. The property setters clear the
                ' cache so it is rebuilt with the new values.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)

                    _items.Add("SortOrderCollection", _sortOrderCollection)
                    _items.Add("DefaultSort", _defaultSort)

                End If
                Return _items
            End Get
        End Property
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Created on first access with empty vendor rules and an empty default sort. Every caller
        ''' gets this same instance, so a change made through one caller is seen by all of them.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As SortOrderRuleGroup
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New SortOrderRuleGroup()
                    With emptyInstance
                        .SortOrderCollection = New VendorSortOrderCollection
                        .DefaultSort = New SortOrderList
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        Private Shared _empty As SortOrderRuleGroup

        Public Sub New()
            MyBase.New()
            _sortOrderCollection = New VendorSortOrderCollection
            _defaultSort = New SortOrderList
        End Sub

        ''' <summary>
        ''' The fresh collections assigned first are replaced straight away by the arguments, and
        ''' those arguments may be Nothing.
        ''' </summary>
        Public Sub New(ByVal sortOrderCollection As VendorSortOrderCollection, ByVal defaultSort As SortOrderList)
            MyBase.New()
            _sortOrderCollection = New VendorSortOrderCollection
            _defaultSort = New SortOrderList

            _sortOrderCollection = sortOrderCollection
            _defaultSort = defaultSort
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads both settings by column name from the reader's current position, falling back to
        ''' empty collections when a column is missing. It never calls Read itself.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            MyBase.New()
            _sortOrderCollection = New VendorSortOrderCollection
            _defaultSort = New SortOrderList

            _sortOrderCollection = MxDataUtility.TryGetValueFromReader(Of VendorSortOrderCollection)(reader, "SortOrderCollection", New VendorSortOrderCollection)
            _defaultSort = MxDataUtility.TryGetValueFromReader(Of SortOrderList)(reader, "DefaultSort", New SortOrderList)

            If closeAfterRead Then
                ' The reader is closed only when closeAfterRead is True, and only after both
                ' values are read.
                reader.Close()
            End If
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            _sortOrderCollection = New VendorSortOrderCollection
            _defaultSort = New SortOrderList

            ' A missing key yields an empty collection, so the field is not left Nothing on this
            ' path.
            _sortOrderCollection = MxDataUtility.TryGetValueFromDictionary(Of VendorSortOrderCollection)(dictionary, "SortOrderCollection", New VendorSortOrderCollection)
            _defaultSort = MxDataUtility.TryGetValueFromDictionary(Of SortOrderList)(dictionary, "DefaultSort", New SortOrderList)

        End Sub

        Public Overridable Property SortOrderCollection() As VendorSortOrderCollection
            Get
                Return _sortOrderCollection
            End Get
            Set(ByVal value As VendorSortOrderCollection)
                ' The condition is true when exactly one of the old and new values is Nothing, or
                ' when both are set and not Equal. Setting an equal value therefore raises no
                ' notification and keeps the Items cache.
                If _sortOrderCollection Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso _sortOrderCollection IsNot Nothing AndAlso _
                    Not _sortOrderCollection.Equals(value) OrElse _
                    value Is Nothing AndAlso _sortOrderCollection IsNot Nothing) Then
                    _sortOrderCollection = value
                    ' Clearing the cache makes the next Items call reflect the new value.
                    _items = Nothing
                    Me.OnPropertyChanged("SortOrderCollection")
                End If
            End Set
        End Property
        Private _sortOrderCollection As VendorSortOrderCollection

        Public Overridable Property DefaultSort() As SortOrderList
            Get
                Return _defaultSort
            End Get
            Set(ByVal value As SortOrderList)
                ' Uses the same change test as SortOrderCollection. Lists do not override Equals,
                ' so a different list with the same entries still counts as a change.
                If _defaultSort Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso _defaultSort IsNot Nothing AndAlso _
                    Not _defaultSort.Equals(value) OrElse _
                    value Is Nothing AndAlso _defaultSort IsNot Nothing) Then
                    _defaultSort = value
                    _items = Nothing
                    Me.OnPropertyChanged("DefaultSort")
                End If
            End Set
        End Property
        Private _defaultSort As SortOrderList

        ''' <summary>
        ''' Returns the two persisted properties in this fixed order. ReaderPropertyInformation
        ''' returns the same set.
        ''' </summary>
        Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
            Dim _result As PropertyInfoCollection = New PropertyInfoCollection()
            Dim _type As Type = GetType(SortOrderRuleGroup)
            _result.Add(_type.GetProperty("SortOrderCollection"))
            _result.Add(_type.GetProperty("DefaultSort"))
            Return _result

        End Function

        Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class

End Namespace

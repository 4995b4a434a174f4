' Holds one filter condition (a field name, an operator, a data type and a value string) together
' with the id of its group and its order among that group's children. FilterConditionList loads
' many of these from a data reader. A condition can be built from explicit values, from the
' current row of an IDataReader, from an IDictionary keyed by property name, or copied from
' another condition. Each property setter clears the cached Items dictionary, so Items is rebuilt
' from the fields on its next read. The list can turn itself back into a reader through the
' reflected property set from ReaderPropertyInformation.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace BusinessIntelligence.Filter

#Region "FilterCondition"

    ''' <summary>
    ''' Implements IOrderedFilterObject so a FilterGroup can hold conditions and nested groups in
    ''' one ChildElements list.
    ''' </summary>
    <Serializable()> _
    Public Class FilterCondition
        Inherits MxBusinessObject
        Implements Brinofen.BusinessObjects.BusinessIntelligence.Filter.IOrderedFilterObject

#Region "Private Members"

        ''' <summary>
        ''' The backing fields are hidden from the debugger's variable view, so inspect them through
        ''' the matching properties.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _filterConditionId As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _filterGroupId As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _fieldName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _filterOperator As FilterOperatorType
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _filterType As FilterDataType
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _value As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _order As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As FilterCondition
        ''' <summary>
        ''' Cached name-to-value snapshot built by Items. Nothing means it must be rebuilt, and
        ''' every property setter resets it to Nothing.
        ''' </summary>
        Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Initializes a new instance of the FilterCondition class.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Initializes a new instance of the FilterCondition class.
        ''' </summary>
        Public Sub New(ByVal filterConditionId As Integer, _
            ByVal filterGroupId As Integer, _
            ByVal fieldName As String, _
            ByVal filterOperator As FilterOperatorType, _
            ByVal filterType As FilterDataType, _
            ByVal value As String, _
            ByVal order As Integer)

            ' Fields are assigned directly rather than through the setters; on a new object _items
            ' is still Nothing, so there is no cache to clear.
            _filterConditionId = filterConditionId
            _filterGroupId = filterGroupId
            _fieldName = fieldName
            _filterOperator = filterOperator
            _filterType = filterType
            _value = value
            _order = order

        End Sub
        ''' <summary>
        ''' Initializes a new instance of the FilterCondition class.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)

            ' Reads the row the reader is positioned on, so the caller advances it with Read
            ' first, as FilterConditionList does. Integer.MinValue is the fallback passed for the
            ' ids and Order, the same sentinel Empty uses.
            _filterConditionId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "FilterConditionId", Integer.MinValue)
            _filterGroupId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "FilterGroupId", Integer.MinValue)
            ' The string fallback here is Nothing, whereas the dictionary constructor passes
            ' String.Empty for the same column.
            _fieldName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "FieldName", CType(Nothing, String))
            ' Enum fallbacks are the value 0 cast to the enum type, whether or not 0 is a named
            ' member.
            _filterOperator = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "FilterOperator", CType(0, FilterOperatorType))
            _filterType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "FilterType", CType(0, FilterDataType))
            _value = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Value", CType(Nothing, String))
            _order = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Order", Integer.MinValue)

            ' Closing is the default. FilterConditionList passes False so the reader stays open
            ' for the next row of its loop.
            If closeAfterRead Then
                reader.Close()
            End If

        End Sub
        ''' <summary>
        ''' Initializes a new instance of the FilterCondition class.
        ''' </summary>
        Public Sub New(ByVal dictionary As System.Collections.IDictionary)

            ' The keys are the property names, the same ones Items writes into its snapshot.
            _filterConditionId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "FilterConditionId", Integer.MinValue)
            _filterGroupId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "FilterGroupId", Integer.MinValue)
            _fieldName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "FieldName", String.Empty)
            _filterOperator = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "FilterOperator", CType(0, FilterOperatorType))
            _filterType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "FilterType", CType(0, FilterDataType))
            _value = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Value", String.Empty)
            _order = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Order", Integer.MinValue)

        End Sub
        ''' <summary>
        ''' Initializes a new instance of the FilterCondition class.
        ''' </summary>
        Public Sub New(ByVal source As FilterCondition)

            ' Copies through the public Overridable setters, so a subclass override of any of them
            ' runs during copying. Each setter also clears _items, which is already Nothing on a
            ' new object.
            FilterConditionId = source.FilterConditionId
            FilterGroupId = source.FilterGroupId
            FieldName = source.FieldName
            FilterOperator = source.FilterOperator
            FilterType = source.FilterType
            Value = source.Value
            Order = source.Order

        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Order number used to sort this condition among the children of its group
        ''' </summary>
        Public ReadOnly Property FilterObjectOrder() As Integer Implements IOrderedFilterObject.FilterObjectOrder
            Get
                ' Returns Order unchanged, so a condition and a sibling group with equal Order
                ' values give the same key.
                Return Order
            End Get
        End Property

        ''' <summary>
        ''' Every setter in this region stores the value and then sets _items to Nothing so the next
        ''' Items read reflects it. A new stored property needs the same step and entries in Items
        ''' and PropertyInformation.
        ''' </summary>
        Public Overridable Property FilterConditionId() As Integer
            Get
                Return _filterConditionId
            End Get
            Set(ByVal value As Integer)
                _filterConditionId = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property FilterGroupId() As Integer
            Get
                Return _filterGroupId
            End Get
            Set(ByVal value As Integer)
                _filterGroupId = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property FieldName() As String
            Get
                Return _fieldName
            End Get
            Set(ByVal value As String)
                _fieldName = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property FilterOperator() As FilterOperatorType
            Get
                Return _filterOperator
            End Get
            Set(ByVal value As FilterOperatorType)
                _filterOperator = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property FilterType() As FilterDataType
            Get
                Return _filterType
            End Get
            Set(ByVal value As FilterDataType)
                _filterType = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Value() As String
            Get
                Return _value
            End Get
            Set(ByVal value As String)
                _value = value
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

                ' The dictionary is built on the first read after a setter ran, then returned as
                ' the same instance until another setter clears it. Callers receive the cached
                ' object itself, so editing it changes later Items results without touching the
                ' fields.
                If _items Is Nothing Then
                    _items = New System.Collections.Generic.Dictionary(Of String, Object)
                    ' Values are boxed copies of the fields at build time, and the enums keep
                    ' their FilterOperatorType and FilterDataType types.
                    _items.Add("FilterConditionId", _filterConditionId)
                    _items.Add("FilterGroupId", _filterGroupId)
                    _items.Add("FieldName", _fieldName)
                    _items.Add("FilterOperator", _filterOperator)
                    _items.Add("FilterType", _filterType)
                    _items.Add("Value", _value)
                    _items.Add("Order", _order)
                End If

                Return _items

            End Get
        End Property

        ''' <summary>
        ''' Singleton property for an Empty instance of FilterCondition
        ''' </summary>
        Public Shared ReadOnly Property Empty() As FilterCondition
            Get
                ' Created on first use and then shared. Every call returns this one mutable
                ' instance, so setting a property on Empty changes it for all later callers.
                If _empty Is Nothing Then
                    Dim emptyInstance As New FilterCondition
                    With emptyInstance
                        ' Integer.MinValue and String.Empty mark unset values here, unlike New(),
                        ' which leaves the ids at 0 and the strings at Nothing.
                        .FilterConditionId = Integer.MinValue
                        .FilterGroupId = Integer.MinValue
                        .FieldName = String.Empty
                        .FilterOperator = CType(0, FilterOperatorType)
                        .FilterType = CType(0, FilterDataType)
                        .Value = String.Empty
                        .Order = Integer.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        ''' <summary>
        ''' Looks up each property by name through reflection. Type.GetProperty returns Nothing for
        ''' a name that matches no public property, so renaming a property means renaming it here
        ''' too.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim result As New RENVATEC.Utilities.PropertyInfoCollection()
            Dim this As Type = GetType(FilterCondition)

            result.Add(this.GetProperty("FilterConditionId"))
            result.Add(this.GetProperty("FilterGroupId"))
            result.Add(this.GetProperty("FieldName"))
            result.Add(this.GetProperty("FilterOperator"))
            result.Add(this.GetProperty("FilterType"))
            result.Add(this.GetProperty("Value"))
            result.Add(this.GetProperty("Order"))

            Return result
        End Function
        ''' <summary>
        ''' Returns the same set as PropertyInformation; FilterConditionList.CreateReader uses this
        ''' one.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class

#End Region

#Region "BackLog"
#Region "Business Logic"
#End Region
#End Region

#Region "FilterConditionList"

    ''' <summary>
    ''' Typed list of conditions that adds loading from a reader, conversion to the base type and
    ''' element-wise copying.
    ''' </summary>
    <Serializable()>
    Public Class FilterConditionList
        Inherits System.Collections.Generic.List(Of FilterCondition)

        ''' <summary>
        ''' Initializes a new instance of the FilterConditionList class.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Initializes a new instance of the FilterConditionList class.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            ' Try/Finally applies the close rule below even if building a row's condition throws
            ' partway through the loop.
            Try
                While reader.Read
                    ' Passes False so the row constructor does not close the reader this loop
                    ' still needs; otherwise the next Read would run on a closed reader.
                    Me.Add(New FilterCondition(reader, False))
                End While
            Finally
                ' Closes only when asked and still open. With closeAfterRead False, the caller
                ' keeps ownership of the reader.
                If reader.IsClosed = False Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' ToArray copies the element references into a list typed by the base class, so the
        ''' conditions themselves are shared, not duplicated.
        ''' </summary>
        Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
            Return New System.Collections.Generic.List(Of MxBusinessObject)(Me.ToArray)
        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of FilterCondition)
            ' Wraps this list together with the property set from ReaderPropertyInformation.
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of FilterCondition)(Me, FilterCondition.ReaderPropertyInformation())
        End Function

        ''' <summary>
        ''' Returns a deep copy of this list.
        ''' </summary>
        Public Function Copy() As FilterConditionList
            ' Each element is rebuilt with the copy constructor, so edits to a copied condition do
            ' not reach the original. For example, a list of three conditions yields three new
            ' objects.
            Dim clone As New FilterConditionList
            For Each item As FilterCondition In Me
                clone.Add(New FilterCondition(item))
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

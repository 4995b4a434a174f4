' Holds one basket analysis filter as nine typed fields, plus a list type that loads, copies and
' exposes many of them. An instance can be built from explicit values, from the current row of an
' IDataReader, from an IDictionary keyed by property name, or copied from another instance. Every
' property setter clears a cached name-to-value dictionary, and the Items property rebuilds it
' from the fields on its next read, so the dictionary never holds values older than the last
' change. PropertyInformation supplies the reflected property list that the list type hands to
' MxBusinessObjectDataReader when it creates a reader.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Linq
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace BusinessIntelligence.BasketAnalysis
#Region "BasketAnalysisFilter"
    ''' <summary>
    ''' Class generated from T_BasketAnalysisFilter
    ''' </summary>
    <Serializable()> _
    Public Class BasketAnalysisFilter
        Inherits MxBusinessObject

#Region "Constructors"

        ''' <summary>
        ''' Leaves the integers at 0 and Name at Nothing, not the Integer.MinValue and String.Empty
        ''' values that Empty uses.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns the backing fields directly and bypasses the setters, which does no harm because
        ''' the Items cache is still Nothing on a new object.
        ''' </summary>
        Public Sub New(ByVal basketAnalysisFilterId As Integer, ByVal name As String, ByVal entity As Integer, ByVal dayOfWeek As Integer, ByVal hour As Integer, ByVal mustIncludeFilter As Integer, ByVal mustExcludeFilter As Integer, ByVal fromDate As DateTime, ByVal toDate As DateTime)
            Me._basketAnalysisFilterId = basketAnalysisFilterId
            Me._name = name
            Me._entity = entity
            Me._dayOfWeek = dayOfWeek
            Me._hour = hour
            Me._mustIncludeFilter = mustIncludeFilter
            Me._mustExcludeFilter = mustExcludeFilter
            Me._fromDate = fromDate
            Me._toDate = toDate
        End Sub

        ''' <summary>
        ''' Reads the row the reader is already positioned on and never calls Read itself, so the
        ''' caller must advance the reader first. Each column is looked up by name through
        ''' MxDataUtility, with Integer.MinValue, Nothing or MxConstants.DATETIME_NULL passed as the
        ''' helper's default. Name defaults to Nothing here but to String.Empty in the dictionary
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            Me._basketAnalysisFilterId = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "BasketAnalysisFilterId", Integer.MinValue)
            Me._name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
            Me._entity = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Entity", Integer.MinValue)
            Me._dayOfWeek = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "DayOfWeek", Integer.MinValue)
            Me._hour = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Hour", Integer.MinValue)
            Me._mustIncludeFilter = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "MustIncludeFilter", Integer.MinValue)
            Me._mustExcludeFilter = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "MustExcludeFilter", Integer.MinValue)
            Me._fromDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "FromDate", MxConstants.DATETIME_NULL)
            Me._toDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ToDate", MxConstants.DATETIME_NULL)
            ' With the default of True the reader is closed after this single row, which suits a
            ' one-row lookup. BasketAnalysisFilterList passes False so it can keep calling Read on
            ' the same reader.
            If closeAfterRead Then
                ' close the reader
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Looks values up under the same key names that Items produces, so the two use one naming
        ''' scheme.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me._basketAnalysisFilterId = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "BasketAnalysisFilterId", Integer.MinValue)
            Me._name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
            Me._entity = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Entity", Integer.MinValue)
            Me._dayOfWeek = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DayOfWeek", Integer.MinValue)
            Me._hour = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Hour", Integer.MinValue)
            Me._mustIncludeFilter = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "MustIncludeFilter", Integer.MinValue)
            Me._mustExcludeFilter = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "MustExcludeFilter", Integer.MinValue)
            Me._fromDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "FromDate", MxConstants.DATETIME_NULL)
            Me._toDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ToDate", MxConstants.DATETIME_NULL)
        End Sub

        ''' <summary>
        ''' Copies through the overridable public properties rather than the fields, so a subclass
        ''' override takes part on both the read and the write. Each setter call also resets this
        ''' object's Items cache.
        ''' </summary>
        Public Sub New(ByVal source As BasketAnalysisFilter)
            Me.BasketAnalysisFilterId = source.BasketAnalysisFilterId
            Me.Name = source.Name
            Me.Entity = source.Entity
            Me.DayOfWeek = source.DayOfWeek
            Me.Hour = source.Hour
            Me.MustIncludeFilter = source.MustIncludeFilter
            Me.MustExcludeFilter = source.MustExcludeFilter
            Me.FromDate = source.FromDate
            Me.ToDate = source.ToDate
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' This attribute hides the backing field from the debugger's variable view, so inspect the
        ''' public property instead.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _basketAnalysisFilterId As Integer
        ''' <remarks>
        ''' Generated from T_BasketAnalysisFilter.BasketAnalysisFilterId, default="", nullable=False
        ''' </remarks>
        Public Overridable Property BasketAnalysisFilterId As Integer
            Get
                Return Me._basketAnalysisFilterId
            End Get
            Set(ByVal value As Integer)
                Me._basketAnalysisFilterId = value
                ' Clearing the cache here keeps Items in step with the field. Every setter in this
                ' class repeats this step, so any property added by hand needs it as well.
                Me._items = Nothing
            End Set
        End Property

        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _name As String
        ''' <remarks>
        ''' Generated from T_BasketAnalysisFilter.Name, default="", nullable=False
        ''' </remarks>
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
        Private _entity As Integer
        ''' <remarks>
        ''' Generated from T_BasketAnalysisFilter.Entity, default="0", nullable=False
        ''' </remarks>
        Public Overridable Property Entity As Integer
            Get
                Return Me._entity
            End Get
            Set(ByVal value As Integer)
                Me._entity = value
                Me._items = Nothing
            End Set
        End Property

        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _dayOfWeek As Integer
        ''' <remarks>
        ''' Generated from T_BasketAnalysisFilter.DayOfWeek, default="0", nullable=False
        ''' </remarks>
        Public Overridable Property DayOfWeek As Integer
            Get
                Return Me._dayOfWeek
            End Get
            Set(ByVal value As Integer)
                Me._dayOfWeek = value
                Me._items = Nothing
            End Set
        End Property

        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _hour As Integer
        ''' <remarks>
        ''' Generated from T_BasketAnalysisFilter.Hour, default="0", nullable=False
        ''' </remarks>
        Public Overridable Property Hour As Integer
            Get
                Return Me._hour
            End Get
            Set(ByVal value As Integer)
                Me._hour = value
                Me._items = Nothing
            End Set
        End Property

        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _mustIncludeFilter As Integer
        ''' <remarks>
        ''' Generated from T_BasketAnalysisFilter.MustIncludeFilter, default="0", nullable=False
        ''' </remarks>
        Public Overridable Property MustIncludeFilter As Integer
            Get
                Return Me._mustIncludeFilter
            End Get
            Set(ByVal value As Integer)
                Me._mustIncludeFilter = value
                Me._items = Nothing
            End Set
        End Property

        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _mustExcludeFilter As Integer
        ''' <remarks>
        ''' Generated from T_BasketAnalysisFilter.MustExcludeFilter, default="0", nullable=False
        ''' </remarks>
        Public Overridable Property MustExcludeFilter As Integer
            Get
                Return Me._mustExcludeFilter
            End Get
            Set(ByVal value As Integer)
                Me._mustExcludeFilter = value
                Me._items = Nothing
            End Set
        End Property

        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _fromDate As DateTime
        ''' <remarks>
        ''' Generated from T_BasketAnalysisFilter.FromDate, default="DateFunctions.Null()", nullable=False
        ''' </remarks>
        Public Overridable Property FromDate As DateTime
            Get
                Return Me._fromDate
            End Get
            Set(ByVal value As DateTime)
                Me._fromDate = value
                Me._items = Nothing
            End Set
        End Property

        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _toDate As DateTime
        ''' <remarks>
        ''' Generated from T_BasketAnalysisFilter.ToDate, default="DateFunctions.Null()", nullable=False
        ''' </remarks>
        Public Overridable Property ToDate As DateTime
            Get
                Return Me._toDate
            End Get
            Set(ByVal value As DateTime)
                Me._toDate = value
                Me._items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Lazily built snapshot of the field values, keyed by property name. Nothing means it must
        ''' be rebuilt on the next Items read.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' XmlIgnore keeps this derived dictionary out of XML serialization.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
            Get
                ' The dictionary is built only when absent, so repeated reads return the same
                ' instance until a setter clears it. For example, after Hour is set to 14, the
                ' next read creates a fresh dictionary whose "Hour" entry is 14. Values are copied
                ' into it, so editing the returned dictionary does not change the fields. Add
                ' throws on a repeated key, so the nine keys must stay distinct.
                If Me._items Is Nothing Then
                    Me._items = New Dictionary(Of String, Object)
                    Me._items.Add("BasketAnalysisFilterId", Me._basketAnalysisFilterId)
                    Me._items.Add("Name", Me._name)
                    Me._items.Add("Entity", Me._entity)
                    Me._items.Add("DayOfWeek", Me._dayOfWeek)
                    Me._items.Add("Hour", Me._hour)
                    Me._items.Add("MustIncludeFilter", Me._mustIncludeFilter)
                    Me._items.Add("MustExcludeFilter", Me._mustExcludeFilter)
                    Me._items.Add("FromDate", Me._fromDate)
                    Me._items.Add("ToDate", Me._toDate)
                End If
                Return Me._items
            End Get
        End Property

        ''' <summary>
        ''' Shared by all callers and created on the first access to Empty.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private Shared _empty As BasketAnalysisFilter

        Public Shared ReadOnly Property Empty As BasketAnalysisFilter
            Get
                ' Every call after the first returns the same instance, so a property changed
                ' through any reference is seen by every later caller of Empty. For example,
                ' Empty.Entity reads Integer.MinValue (-2147483648) until something assigns it.
                If _empty Is Nothing Then
                    Dim emptyInstance As New BasketAnalysisFilter
                    With emptyInstance
                        .BasketAnalysisFilterId = Integer.MinValue
                        .Name = String.Empty
                        .Entity = Integer.MinValue
                        .DayOfWeek = Integer.MinValue
                        .Hour = Integer.MinValue
                        .MustIncludeFilter = Integer.MinValue
                        .MustExcludeFilter = Integer.MinValue
                        .FromDate = MxConstants.DATETIME_NULL
                        .ToDate = MxConstants.DATETIME_NULL
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region "Methods"
        ''' <summary>
        ''' Builds a new collection on each call, fetching each PropertyInfo by its name string in a
        ''' fixed order that starts with the id and ends with ToDate. If a property is renamed
        ''' without updating its string here, GetProperty returns Nothing for that entry.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim pics As PropertyInfoCollection = New PropertyInfoCollection
            Dim type As Type = GetType(BasketAnalysisFilter)
            pics.Add(type.GetProperty("BasketAnalysisFilterId"))
            pics.Add(type.GetProperty("Name"))
            pics.Add(type.GetProperty("Entity"))
            pics.Add(type.GetProperty("DayOfWeek"))
            pics.Add(type.GetProperty("Hour"))
            pics.Add(type.GetProperty("MustIncludeFilter"))
            pics.Add(type.GetProperty("MustExcludeFilter"))
            pics.Add(type.GetProperty("FromDate"))
            pics.Add(type.GetProperty("ToDate"))
            Return pics
        End Function

        ''' <summary>
        ''' Returns the same collection as PropertyInformation. CreateReader on the list type calls
        ''' this method, so this is what MxBusinessObjectDataReader receives.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region


    End Class
#End Region

#Region "BasketAnalysisFilterList"
    ''' <summary>
    '''   List class generated from T_BasketAnalysisFilter
    ''' </summary>
    <Serializable()> _
    Public Class BasketAnalysisFilterList
        Inherits System.Collections.Generic.List(Of BasketAnalysisFilter)

#Region "Constructors"
        ''' <summary>
        ''' Starts empty. Items are added through the inherited List methods.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Reads rows until Read returns False. Each item is built with closeAfterRead set to
        ''' False, so the item constructor leaves the reader open for the next row. An empty result
        ''' produces an empty list.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            Try
                While reader.Read
                    MyBase.Add(New BasketAnalysisFilter(reader, False))
                End While
            Finally
                ' This Finally block runs even when Read or an item constructor throws. The reader
                ' is closed only if it is still open and the caller asked for closing. Passing
                ' False leaves the reader in the caller's hands.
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
        ''' ToArray copies only references, so the returned list holds the same filter objects and
        ''' changes made through it show up in this list. Copy, by contrast, builds new items.
        ''' </summary>
        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            Return New List(Of MxBusinessObject)(Me.ToArray)
        End Function

        ''' <summary>
        ''' Hands this list, together with the reflected properties from ReaderPropertyInformation,
        ''' to MxBusinessObjectDataReader.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of BasketAnalysisFilter)
            Return New MxBusinessObjectDataReader(Of BasketAnalysisFilter)(Me, BasketAnalysisFilter.ReaderPropertyInformation())
        End Function

        ''' <summary>
        ''' Each item is duplicated through the copy constructor, so editing a property on the copy
        ''' leaves the source list's objects unchanged. The String values are shared, which is
        ''' harmless because strings cannot be modified.
        ''' </summary>
        Public Function Copy() As BasketAnalysisFilterList
            Dim list As New BasketAnalysisFilterList
            For Each item As BasketAnalysisFilter In Me
                list.Add(New BasketAnalysisFilter(item))
            Next
            Return list
        End Function

#End Region
    End Class
#End Region

End Namespace

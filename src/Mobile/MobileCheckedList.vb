Imports RENVATEC.Utilities
Imports System.Collections.ObjectModel
Imports System.Data.Common
Imports System.Reflection
Imports Brinofen.Common.Data

Namespace Mobile

    ''' <summary>
    ''' Bundles a checklist with its detail rows and corrective actions. Unlike the EntityBase
    ''' types, these setters raise no PropertyChanged and clear Items even when the value is
    ''' unchanged.
    ''' </summary>
    <Serializable()>
    Public Class MobileCheckedList
        Inherits MxBusinessObject

#Region "Fields"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _list As CheckedList
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _detail As CheckedListDetailList
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _correctiveActions As CheckedListCorrectiveActionList

#End Region

#Region "Properties"

        Public Overridable Property List() As CheckedList
            Get
                Return _list
            End Get
            Set(ByVal value As CheckedList)
                _list = value
                ' Items holds the list reference, so edits made inside the assigned list show
                ' through it. Only replacing the list needs the cache cleared.
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Detail() As CheckedListDetailList
            Get
                Return _detail
            End Get
            Set(ByVal value As CheckedListDetailList)
                _detail = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CorrectiveActions() As CheckedListCorrectiveActionList
            Get
                Return _correctiveActions
            End Get
            Set(ByVal value As CheckedListCorrectiveActionList)
                _correctiveActions = value
                _items = Nothing
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Initializes a _new instance of the MobileCheckedList class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a _new instance of the MobileCheckedList class.
        ''' </summary>
        Public Sub New(ByVal list As CheckedList, ByVal detail As CheckedListDetailList, ByVal correctiveActions As CheckedListCorrectiveActionList)
            ' Arguments are stored as given; Nothing is accepted for any part.
            _list = list
            _detail = detail
            _correctiveActions = correctiveActions
        End Sub

        ''' <summary>
        ''' Initializes a _new instance of the MobileCheckedList class.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Nothing is the fallback for each part, the same value Empty uses.
            _list = MxDataUtility.TryGetValueFromDictionary(Of CheckedList)(dictionary, "List", Nothing)
            _detail = MxDataUtility.TryGetValueFromDictionary(Of CheckedListDetailList)(dictionary, "Detail", Nothing)
            _correctiveActions = MxDataUtility.TryGetValueFromDictionary(Of CheckedListCorrectiveActionList)(dictionary, "CorrectiveActions", Nothing)
        End Sub


#End Region

        ''' <summary>
        ''' Gets a self-populating dictionary of keys (column names) and values.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Values are the three objects themselves, not flattened columns.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("List", _list)
                    _items.Add("Detail", _detail)
                    _items.Add("CorrectiveActions", _correctiveActions)
                End If
                Return _items
            End Get
        End Property
        Dim _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Gets an empty default instance for this business object type.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As MobileCheckedList
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New MobileCheckedList()
                    With emptyInstance
                        ' These fields are already Nothing on a new instance, so these lines only
                        ' clear the Items cache.
                        .List = Nothing
                        .Detail = Nothing
                        .CorrectiveActions = Nothing
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As MobileCheckedList


        ''' <summary>
        ''' Gets a collection of PropertyInfo objects describing this business object's properties.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim props As PropertyInfoCollection = New PropertyInfoCollection

            Dim t As Type = GetType(MobileCheckedList)
            ' Type.GetProperty returns Nothing for an unknown name, so these strings must match
            ' the property names exactly.
            props.Add(t.GetProperty("List"))
            props.Add(t.GetProperty("Detail"))
            props.Add(t.GetProperty("CorrectiveActions"))

            Return props
        End Function

        ''' <summary>
        ''' Gets a collection of PropertyInfo objects describing this business object's properties. Identical to PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class

    ''' <summary>
    ''' List of bundled checklists. It has no constructor from an existing collection.
    ''' </summary>
    <Serializable()>
    Public Class MobileCheckedListList
        Inherits List(Of MobileCheckedList)

        ''' <summary>
        ''' Initializes a _new instance of the class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Converts this generic collection to non-generic collection.
        ''' </summary>
        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            ' ToArray copies the references, so the items are shared with this list.
            Return New List(Of MxBusinessObject)(Me.ToArray())
        End Function

        ''' <summary>
        ''' Creates a data reader for this collection to be consumed by low level services like BulkCopy.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of MobileCheckedList)
            Return New MxBusinessObjectDataReader(Of MobileCheckedList)(Me, MobileCheckedList.ReaderPropertyInformation())
        End Function

    End Class

End Namespace

' Bundles a checked-list instance with its detail list and its corrective-action list into one
' business object. An instance can be built from arguments, read from a dictionary, or taken from
' the shared Empty default. Unlike the adjustment entities, setters here assign without a change
' test and raise no change event; they only clear the cached Items map so the next read rebuilds
' it. Items, the dictionary constructor and PropertyInformation use the same three names, which
' must match the property declarations.
Imports RENVATEC.Utilities
Imports System.Collections.ObjectModel
Imports System.Data.Common
Imports System.Reflection
Imports Brinofen.Common.Data

Namespace Mobile

    <Serializable()>
    Public Class MobileCheckedListClient
        Inherits MxBusinessObject

#Region "Fields"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _instance As CheckedListInstance
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _instanceDetail As CheckedListInstanceDetailList
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _correctiveActions As CheckedListInstanceCorrectiveActionList

#End Region

#Region "Properties"

        Public Overridable Property Instance() As CheckedListInstance
            Get
                Return _instance
            End Get
            Set(ByVal value As CheckedListInstance)
                ' The value is assigned even when it equals the current one, and no event is
                ' raised; clearing _items is what keeps Items in step with this field.
                _instance = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property InstanceDetail() As CheckedListInstanceDetailList
            Get
                Return _instanceDetail
            End Get
            Set(ByVal value As CheckedListInstanceDetailList)
                _instanceDetail = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CorrectiveActions() As CheckedListInstanceCorrectiveActionList
            Get
                Return _correctiveActions
            End Get
            Set(ByVal value As CheckedListInstanceCorrectiveActionList)
                _correctiveActions = value
                _items = Nothing
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Initializes a _new instance of the MobileCheckedListClient class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a _new instance of the MobileCheckedListClient class.
        ''' </summary>
        Public Sub New(ByVal instance As CheckedListInstance, ByVal instanceDetail As CheckedListInstanceDetailList, ByVal correctiveActions As CheckedListInstanceCorrectiveActionList)
            ' Fields are assigned without going through the setters; the Items cache is still
            ' Nothing at this point, so nothing needs clearing.
            _instance = instance
            _instanceDetail = instanceDetail
            _correctiveActions = correctiveActions
        End Sub

        ''' <summary>
        ''' Initializes a _new instance of the MobileCheckedListClient class.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Nothing is the fallback for each key, so a dictionary lacking a key leaves that part
            ' unset, the same state Empty holds.
            _instance = MxDataUtility.TryGetValueFromDictionary(Of CheckedListInstance)(dictionary, "Instance", Nothing)
            _instanceDetail = MxDataUtility.TryGetValueFromDictionary(Of CheckedListInstanceDetailList)(dictionary, "InstanceDetail", Nothing)
            _correctiveActions = MxDataUtility.TryGetValueFromDictionary(Of CheckedListInstanceCorrectiveActionList)(dictionary, "CorrectiveActions", Nothing)
        End Sub


#End Region

        ''' <summary>
        ''' Gets a self-populating dictionary of keys (column names) and values.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The map is built on the first read after construction or after a setter cleared
                ' it, keyed by the same strings the dictionary constructor reads.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("Instance", _instance)
                    _items.Add("InstanceDetail", _instanceDetail)
                    _items.Add("CorrectiveActions", _correctiveActions)
                End If
                Return _items
            End Get
        End Property
        Dim _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Gets an empty default instance for this business object type.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As MobileCheckedListClient
            Get
                ' Empty is created once and kept in a shared field, so every caller gets the same
                ' object, and a change made through its public setters is seen by all later
                ' callers.
                If _empty Is Nothing Then
                    Dim emptyInstance As New MobileCheckedListClient()
                    With emptyInstance
                        ' Each setter call here only assigns Nothing and clears the cache, so the
                        ' shared instance starts with all three parts unset.
                        .Instance = Nothing
                        .InstanceDetail = Nothing
                        .CorrectiveActions = Nothing
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As MobileCheckedListClient


        ''' <summary>
        ''' Gets a collection of PropertyInfo objects describing this business object's properties.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim props As PropertyInfoCollection = New PropertyInfoCollection

            Dim t As Type = GetType(MobileCheckedListClient)
            ' GetProperty returns Nothing for an unknown name, so these strings must match the
            ' property declarations.
            props.Add(t.GetProperty("Instance"))
            props.Add(t.GetProperty("InstanceDetail"))
            props.Add(t.GetProperty("CorrectiveActions"))

            Return props
        End Function

        ''' <summary>
        ''' Gets a collection of PropertyInfo objects describing this business object's properties. Identical to PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Each call returns a new collection, because PropertyInformation builds one every
            ' time.
            Return PropertyInformation()
        End Function

    End Class

End Namespace

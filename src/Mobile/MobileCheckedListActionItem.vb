Imports RENVATEC.Utilities
Imports System.Collections.ObjectModel
Imports System.Data.Common
Imports System.Reflection
Imports Brinofen.Common.Data

Namespace Mobile

    ''' <summary>
    ''' Links a checklist to an action item with the date of the action. Int32.MinValue and
    ''' MxConstants.DATETIME_NULL are the defaults for every constructor path and for Empty.
    ''' </summary>
    <Serializable()>
    Public Class MobileCheckedListActionItem
        Inherits MxBusinessObject

#Region "Fields"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _checkedListID As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _actionItemID As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _actionDate As DateTime

#End Region

#Region "Properties"

        Public Overridable Property CheckedListID() As Int32
            Get
                Return _checkedListID
            End Get
            Set(ByVal value As Int32)
                ' No change check here: every assignment clears Items, even with the same value.
                _checkedListID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ActionItemID() As Int32
            Get
                Return _actionItemID
            End Get
            Set(ByVal value As Int32)
                _actionItemID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ActionDate() As DateTime
            Get
                Return _actionDate
            End Get
            Set(ByVal value As DateTime)
                _actionDate = value
                _items = Nothing
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Initializes a _new instance of the MobileCheckedListActionItem class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a _new instance of the MobileCheckedListActionItem class.
        ''' </summary>
        Public Sub New(ByVal checkedListID As Int32, ByVal actionItemID As Int32, ByVal actionDate As DateTime)
            _checkedListID = checkedListID
            _actionItemID = actionItemID
            _actionDate = actionDate
        End Sub

        ''' <summary>
        ''' Initializes a _new instance of the MobileCheckedListActionItem class.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            ' Reads the reader's current row without calling Read, so the caller must position the
            ' reader first.
            _checkedListID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "CheckedListID", Int32.MinValue)
            _actionItemID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "ActionItemID", Int32.MinValue)
            _actionDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ActionDate", MxConstants.DATETIME_NULL)

            ' With the default True, the reader is closed after this single row. Code that reads
            ' several rows must pass False, as the list constructor does.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Initializes a _new instance of the MobileCheckedListActionItem class.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Same fallback values as the reader constructor and Empty, so all three paths agree.
            _checkedListID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "CheckedListID", Int32.MinValue)
            _actionItemID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "ActionItemID", Int32.MinValue)
            _actionDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ActionDate", MxConstants.DATETIME_NULL)
        End Sub


#End Region

        ''' <summary>
        ''' Gets a self-populating dictionary of keys (column names) and values.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' The DateTime is boxed when the cache is built. A later ActionDate change
                    ' reaches Items only because its setter clears the cache.
                    _items.Add("CheckedListID", _checkedListID)
                    _items.Add("ActionItemID", _actionItemID)
                    _items.Add("ActionDate", _actionDate)
                End If
                Return _items
            End Get
        End Property
        Dim _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Gets an empty default instance for this business object type.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As MobileCheckedListActionItem
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New MobileCheckedListActionItem()
                    With emptyInstance
                        .CheckedListID = Int32.MinValue
                        .ActionItemID = Int32.MinValue
                        .ActionDate = MxConstants.DATETIME_NULL
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As MobileCheckedListActionItem


        ''' <summary>
        ''' Gets a collection of PropertyInfo objects describing this business object's properties.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim props As PropertyInfoCollection = New PropertyInfoCollection

            Dim t As Type = GetType(MobileCheckedListActionItem)
            ' Type.GetProperty returns Nothing for an unknown name, so these strings must match
            ' the property names exactly.
            props.Add(t.GetProperty("CheckedListID"))
            props.Add(t.GetProperty("ActionItemID"))
            props.Add(t.GetProperty("ActionDate"))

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
    ''' List of checklist action items that can be filled from a data reader.
    ''' </summary>
    <Serializable()>
    Public Class MobileCheckedListActionItemList
        Inherits List(Of MobileCheckedListActionItem)

        ''' <summary>
        ''' Initializes a _new instance of the class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a _new instance of the class from a data reader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            ' Each row is read with closeAfterRead False so the loop can keep calling Read. A
            ' reader with no rows leaves the list empty.
            Try
                Do While reader.Read()
                    Me.Add(New MobileCheckedListActionItem(reader, False))
                Loop
            Finally
                ' Close runs once here, and is skipped if the reader is already closed. With
                ' closeAfterRead False, the caller keeps ownership of the reader.
                If Not reader.IsClosed Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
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
        Public Function CreateReader() As MxBusinessObjectDataReader(Of MobileCheckedListActionItem)
            ' Columns come from ReaderPropertyInformation: CheckedListID, ActionItemID,
            ' ActionDate.
            Return New MxBusinessObjectDataReader(Of MobileCheckedListActionItem)(Me, MobileCheckedListActionItem.ReaderPropertyInformation())
        End Function

    End Class

End Namespace

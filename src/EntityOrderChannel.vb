' Models one order-channel record (an Int64 entity ID, an Int16 channel type ID and a channel
' string), plus a list type that loads, converts and copies these records. A record can be built
' from explicit values, from the current row of a data reader, from a dictionary, or from another
' record. Each setter raises OnPropertyChanged only on a real change and resets the cached Items
' dictionary, which is then rebuilt from the fields on its next access. The list drives the
' reader. It calls Read once per row and builds each record without closing the reader, then
' closes the reader itself. CreateReader turns the list back into a reader over the
' PropertyInformation properties.
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class EntityOrderChannel
    Inherits EntityBase

#Region "PRIVATE MEMBERS"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderChannelTypeID As Int16
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderChannel As String

#End Region

#Region "PUBLIC OBJECT PROPERTIES"

    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            ' AndAlso binds tighter than OrElse, so this test has three cases: the old value is 0
            ' and the new one is not; the new value is not 0 and differs; the new value is 0 and
            ' the old one is not. Together they hold only on a real change. Going from 0 to 42
            ' hits the first case. Going from 42 to 42 hits none, so no event is raised and the
            ' Items cache is kept.
            If Me._entityID = Nothing AndAlso value <> Nothing OrElse (Not value = Nothing AndAlso Not Me._entityID.Equals(value) OrElse value = Nothing AndAlso Not Me._entityID = Nothing) Then
                Me._entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property OrderChannelTypeID() As Int16
        Get
            Return _orderChannelTypeID
        End Get
        Set(ByVal value As Int16)
            ' This is the same change test for Int16: 7 to 0 matches the last case, and 7 to 7
            ' matches none.
            If Me._orderChannelTypeID = Nothing AndAlso value <> Nothing OrElse (Not value = Nothing AndAlso Not Me._orderChannelTypeID.Equals(value) OrElse value = Nothing AndAlso Not Me._orderChannelTypeID = Nothing) Then
                Me._orderChannelTypeID = value
                _items = Nothing
                OnPropertyChanged("OrderChannelTypeID")
            End If
        End Set
    End Property

    Public Overridable Property OrderChannel() As String
        Get
            Return _orderChannel
        End Get
        Set(ByVal value As String)
            ' In this string form of the test, the null checks come before Equals. Nothing to a
            ' string stops at the first case, so Equals is never called on a null field.
            ' String.Equals is ordinal, so a change in letter case alone counts as a change.
            If Me._orderChannel Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._orderChannel.Equals(value) OrElse value Is Nothing AndAlso Me._orderChannel IsNot Nothing) Then
                Me._orderChannel = value
                _items = Nothing
                OnPropertyChanged("OrderChannel")
            End If
        End Set
    End Property

#End Region

#Region "CONSTRUCTOR(S) AND FINALIZER(s)"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Fields are assigned directly here, so no PropertyChanged is raised, unlike the copy
    ''' constructor, which goes through the setters.
    ''' </summary>
    Public Sub New(ByVal entityID As Int64, ByVal orderChannelTypeID As Int16, ByVal orderChannel As String)
        MyBase.New()
        Me._entityID = entityID
        Me._orderChannelTypeID = orderChannelTypeID
        Me._orderChannel = orderChannel
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    '''     Creates a new object from a data reader. If closeAfterRead is sent as false,
    '''     then the caller is responsible for closing the reader after calling this constructor.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

        ' Reads only the row the reader is already on, so the caller must have called Read first.
        ' Int64.MinValue is the fallback passed in, the same value that Empty gives EntityID.
        Me._entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
        Me._orderChannelTypeID = MxDataUtility.TryGetValueFromReader(reader, "OrderChannelTypeID", Int16.MinValue)
        ' The string fallback here is Nothing, but the dictionary constructor and Empty use
        ' String.Empty, so an absent OrderChannel comes out differently depending on the source.
        Me._orderChannel = MxDataUtility.TryGetValueFromReader(reader, "OrderChannel", DirectCast(Nothing, String))

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()

        Me._entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
        Me._orderChannelTypeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "OrderChannelTypeID", Int16.MinValue)
        Me._orderChannel = MxDataUtility.TryGetValueFromDictionary(dictionary, "OrderChannel", String.Empty)
    End Sub

    ''' <summary>
    ''' Going through the setters means this fresh object raises PropertyChanged for each value that
    ''' differs from the type default, such as a nonzero EntityID. All fields are value types or
    ''' strings, so the copy shares nothing mutable with source.
    ''' </summary>
    Public Sub New(ByVal source As EntityOrderChannel)
        MyBase.New()

        Me.EntityID = source.EntityID
        Me.OrderChannelTypeID = source.OrderChannelTypeID
        Me.OrderChannel = source.OrderChannel
    End Sub

#End Region

#Region "IDENTITY"

    ''' <summary>
    ''' A cached name-to-value snapshot of the three fields, keyed by property name. Every setter
    ''' resets it to Nothing, so it is rebuilt instead of returning stale values. XmlIgnore keeps it
    ''' out of XML serialization.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' If our internal state has been reset, then recompile the items
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("OrderChannelTypeID", _orderChannelTypeID)
                _items.Add("OrderChannel", _orderChannel)
            End If

            ' Return the items collection now...
            Return _items
        End Get
    End Property

#End Region

#Region "NULL OBJECT SUPPORT"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EntityOrderChannel
    ''' <summary>
    ''' One instance is shared by all callers and built on first access, so setting a property on it
    ''' changes what every later caller of Empty sees.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As EntityOrderChannel
        Get
            ' Lazy-load our empty object instance.
            If _empty Is Nothing Then
                Dim emptyInstance As New EntityOrderChannel()

                ' Set the default properties to be null on the empty instance
                emptyInstance.EntityID = Int64.MinValue
                emptyInstance.OrderChannelTypeID = Int16.MinValue
                emptyInstance.OrderChannel = String.Empty
                _empty = emptyInstance
            End If

            ' Return the instance
            Return _empty
        End Get
    End Property

#End Region

#Region "SUPPORTING METHODS AND FUNCTIONS"

    ''' <summary>
    '''     Creates a dynamic collection of property information using Reflection indicating
    '''     the Serializable Public Instance properties for this object.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Property names are looked up as strings in a fixed order, which becomes the column order
        ' of CreateReader. GetProperty returns Nothing for a name that does not match, so renaming
        ' a property means updating these strings.
        Dim coll As New PropertyInfoCollection()
        With GetType(EntityOrderChannel)
            coll.Add(.GetProperty("EntityID"))
            coll.Add(.GetProperty("OrderChannelTypeID"))
            coll.Add(.GetProperty("OrderChannel"))

        End With
        Return coll
    End Function

    ''' <summary>
    '''     Creates a dynamic collection of property information using Reflection indicating
    '''     the Serializable Public Instance properties for this object, for use by data readers.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returning what the standard PropertyInformation provides.
        Return PropertyInformation()
    End Function


#End Region

End Class

<Serializable()> _
Public Class EntityOrderChannelList
    Inherits List(Of EntityOrderChannel)

#Region "CONSTRUCTOR(S) AND FINALIZER(s)"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    '''     Creates a new object from a data reader. If closeAfterRead is sent as false,
    '''     then the caller is responsible for closing the reader after calling this constructor.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

        ' Fill the list here for the time being...
        Try
            ' Each record is built with False so the reader stays open, because closing it inside
            ' the loop would make the next Read fail.
            While reader.Read()
                Me.Add(New EntityOrderChannel(reader, False))
            End While
        Finally
            ' This block runs even if a record constructor throws. When closeAfterRead is False,
            ' the caller keeps the reader and must close it.
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "CONVERSION TO OTHER COLLECTIONS"

    Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
        ' ToArray copies references only, so the base list holds these same record objects.
        Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray())
    End Function

#End Region

#Region "CREATING READERS FOR LISTS"

    Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityOrderChannel)
        Return New MxBusinessObjectDataReader(Of EntityOrderChannel)(Me, EntityOrderChannel.ReaderPropertyInformation())
    End Function

#End Region

#Region "Copy"
    Public Function Copy() As EntityOrderChannelList
        Dim newList As New EntityOrderChannelList()
        For Each item As EntityOrderChannel In Me
            ' Each record goes through the copy constructor, so edits to records in one list do
            ' not show in the other.
            newList.Add(New EntityOrderChannel(item))
        Next
        Return newList
    End Function

#End Region

End Class

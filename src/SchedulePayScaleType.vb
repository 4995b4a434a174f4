' Models a pay scale type with an ID, name, state, country and loading, built from arguments, from
' the current row of an IDataReader or from an IDictionary. Every property setter clears the
' cached Items dictionary, so the next read of Items rebuilds it from the current fields. Empty
' hands out one shared instance whose ID and loading are the same MinValue values that the reader
' and dictionary constructors pass as their third arguments.
Imports System.Collections.Generic
Imports RENVATEC.Utilities

<Serializable()> _
Public Class SchedulePayScaleType
    Inherits Brinofen.BusinessObjects.MxBusinessObject

#Region "Constructors\Destructor"

    Public Sub New()

    End Sub

    Public Sub New(ByVal schedulePayScaleTypeID As Long, ByVal name As String, ByVal state As String, ByVal country As String, ByVal loading As Double)
        Me._schedulePayScaleTypeID = schedulePayScaleTypeID
        Me._name = name
        Me._state = state
        Me._country = country
        Me._loading = loading
    End Sub


    ''' <summary>
    ''' Reads only the current row, so the caller must already have called Read. Strings are passed
    ''' Nothing here but String.Empty in the dictionary constructor, so the two paths can differ for
    ''' a missing name, state or country.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me._schedulePayScaleTypeID = MxDataUtility.TryGetValueFromReader(reader, "SchedulePayScaleTypeID", Long.MinValue)
        Me._name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        Me._state = MxDataUtility.TryGetValueFromReader(Of String)(reader, "State", Nothing)
        Me._country = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Country", Nothing)
        Me._loading = MxDataUtility.TryGetValueFromReader(reader, "Loading", Double.MinValue)
        ' With the default of True, a single object consumes the reader; list builders pass False
        ' so their loop can keep reading.
        If (closeAfterRead) Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        Me._schedulePayScaleTypeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "SchedulePayScaleTypeID", Long.MinValue)
        Me._name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Name", String.Empty)
        Me._state = MxDataUtility.TryGetValueFromDictionary(dictionary, "State", String.Empty)
        Me._country = MxDataUtility.TryGetValueFromDictionary(dictionary, "Country", String.Empty)
        Me._loading = MxDataUtility.TryGetValueFromDictionary(dictionary, "Loading", Double.MinValue)
    End Sub

#End Region

#Region "Public Properties"

    Private _schedulePayScaleTypeID As Long
    Public Property SchedulePayScaleTypeID() As Long
        Get
            Return Me._schedulePayScaleTypeID
        End Get
        Set(ByVal Value As Long)
            Me._schedulePayScaleTypeID = Value
            ' Dropping the cache makes Items reflect the new value; without it, Items would keep
            ' returning the old ID.
            Me._items = Nothing
        End Set
    End Property

    Private _name As String
    Public Property Name() As String
        Get
            Return Me._name
        End Get
        Set(ByVal Value As String)
            Me._name = Value
            Me._items = Nothing
        End Set
    End Property

    Private _state As String
    Public Property State() As String
        Get
            Return Me._state
        End Get
        Set(ByVal Value As String)
            Me._state = Value
            Me._items = Nothing
        End Set
    End Property

    Private _country As String
    Public Property Country() As String
        Get
            Return Me._country
        End Get
        Set(ByVal Value As String)
            Me._country = Value
            Me._items = Nothing
        End Set
    End Property

    Private _loading As Double
    Public Property Loading() As Double
        Get
            Return Me._loading
        End Get
        Set(ByVal Value As Double)
            Me._loading = Value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Built lazily by Items and reset to Nothing by every setter.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary holds the field values as they were at build time; editing its
            ' entries does not change the properties.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("SchedulePayScaleTypeID", Me._schedulePayScaleTypeID)
                Me._items.Add("Name", Me._name)
                Me._items.Add("State", Me._state)
                Me._items.Add("Country", Me._country)
                Me._items.Add("Loading", Me._loading)
            End If
            Return Me._items
        End Get
    End Property

    Private Shared _empty As SchedulePayScaleType
    Public Shared ReadOnly Property Empty() As SchedulePayScaleType
        Get
            ' Created on first use and then reused, so every caller gets the same mutable object;
            ' setting a property on it changes it for all later callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New SchedulePayScaleType()
                With emptyInstance
                    .SchedulePayScaleTypeID = Long.MinValue
                    .Name = String.Empty
                    .State = String.Empty
                    .Country = String.Empty
                    .Loading = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


#End Region

End Class

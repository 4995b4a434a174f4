' Holds one saved projection row: two IDs, an interval string, a Double projection, an edited flag
' and an Integer day of week. It is filled from explicit values, the current row of an IDataReader
' or an IDictionary. Wherever a fallback is passed it is the sentinel Empty assigns, except that
' the reader path passes Nothing for Interval. Items caches the six fields as a name-keyed
' dictionary that every setter clears, and Empty hands out one shared instance.
Imports System.ComponentModel
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

' ************************************************************************************************
'	Class         : MpcSavedData
'	Base          : Inherits MxBusinessObject
' ************************************************************************************************
''' <summary> The Brinofen MpcSavedData object class. </summary>
''' <remarks> MxBusinessObject base may be replaced with Serializable or ComponentModel base class 
''' as needed. </remarks>
<Serializable()>
Public Class MpcSavedData : Inherits MxBusinessObject


#Region " "

    ''' <summary>
    ''' The numeric fields use their type's MinValue as the unset marker in Empty and in the
    ''' fallbacks; Edited has no such marker, because False is both its fallback and a real value.
    ''' </summary>
    Private _mPCDataID As Long
    Private _mPCItemDetailID As Long
    Private _interval As String
    Private _projection As Double
    Private _edited As Boolean
    ''' <summary>
    ''' No range is enforced on this value; Integer.MinValue is the unset marker.
    ''' </summary>
    Private _dayOfWeek As Integer

    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Constructors"

    ''' <summary> MpcSavedData object default constructor. </summary>
    Public Sub New()
    End Sub

    ''' <summary> MpcSavedData object initialization constructor. </summary>
    Public Sub New(ByVal mPCDataID As Long, ByVal mPCItemDetailID As Long, _
                        ByVal interval As String, ByVal projection As Double, _
                        ByVal edited As Boolean, ByVal dayOfWeek As Integer)

        ' Fields are assigned directly; the cache is still Nothing on a new object, so nothing
        ' needs clearing.
        Me._mPCDataID = mPCDataID
        Me._mPCItemDetailID = mPCItemDetailID
        Me._interval = interval
        Me._projection = projection
        Me._edited = edited
        Me._dayOfWeek = dayOfWeek

    End Sub

    ''' <summary> MpcSavedData object initialization constructor. </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        Me._mPCDataID = _
            MxDataUtility.TryGetValueFromReader(reader, "MPCDataID", Long.MinValue)
        Me._mPCItemDetailID = _
            MxDataUtility.TryGetValueFromReader(reader, "MPCItemDetailID", Long.MinValue)
        ' Nothing is the fallback here, while the dictionary constructor and Empty use
        ' String.Empty, so an unset Interval can appear as either.
        Me._interval = _
            MxDataUtility.TryGetValueFromReader(Of String)(reader, "Interval", Nothing)
        ' Double.MinValue is the most negative finite Double, not the smallest positive one, so it
        ' is an exact marker far from any ordinary projection, and an equality test against it is
        ' reliable.
        Me._projection = _
            MxDataUtility.TryGetValueFromReader(reader, "Projection", Double.MinValue)
        ' False is the fallback, so a missing Edited value cannot be told apart from a stored
        ' False.
        Me._edited = _
            MxDataUtility.TryGetValueFromReader(reader, "Edited", False)
        Me._dayOfWeek = _
            MxDataUtility.TryGetValueFromReader(reader, "DayOfWeek", Integer.MinValue)

        ' With the default True the reader is closed after this one row, so a caller reading
        ' several rows must pass False.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary> MpcSavedData object initialization constructor. </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        ' The keys match the ones Items writes, so a Dictionary(Of String, Object) from another
        ' instance's Items can be passed in.
        Me._mPCDataID = _
            MxDataUtility.TryGetValueFromDictionary(dictionary, "MPCDataID", Long.MinValue)
        Me._mPCItemDetailID = _
            MxDataUtility.TryGetValueFromDictionary(dictionary, "MPCItemDetailID", Long.MinValue)
        Me._interval = _
            MxDataUtility.TryGetValueFromDictionary(dictionary, "Interval", String.Empty)
        Me._projection = _
            MxDataUtility.TryGetValueFromDictionary(dictionary, "Projection", Double.MinValue)
        Me._edited = _
            MxDataUtility.TryGetValueFromDictionary(dictionary, "Edited", False)
        Me._dayOfWeek = _
            MxDataUtility.TryGetValueFromDictionary(dictionary, "DayOfWeek", Integer.MinValue)

    End Sub

#End Region

#Region " MpcSavedData Object Methods "

    ''' <summary> An indexed dictionary of MpcSavedData properties and values. </summary>
    ''' <seealso cref="MxBusinessObject.Items" />
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get


            ' Built on the first read after construction or after any setter call, then reused
            ' until the next setter clears it.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)
                _items.Add("MPCDataID", Me._mPCDataID)
                _items.Add("MPCItemDetailID", Me._mPCItemDetailID)
                _items.Add("Interval", Me._interval)
                _items.Add("Projection", Me._projection)
                ' Value-type fields are boxed into the snapshot, so changing an entry in the
                ' returned dictionary does not change the object.
                _items.Add("Edited", Me._edited)
                _items.Add("DayOfWeek", Me._dayOfWeek)

            End If

            Return _items
        End Get

    End Property

#End Region

#Region " Public Properties "

    Public Property MPCDataID() As Long
        Get
            Return _mPCDataID
        End Get
        Set(ByVal value As Long)
            _mPCDataID = value
            ' Clearing the cache makes the next Items read rebuild it with the new value; every
            ' setter here does the same.
            _items = Nothing
        End Set
    End Property

    Public Property MPCItemDetailID() As Long
        Get
            Return _mPCItemDetailID
        End Get
        Set(ByVal value As Long)
            _mPCItemDetailID = value
            _items = Nothing
        End Set
    End Property

    Public Property Interval() As String
        Get
            Return _interval
        End Get
        Set(ByVal value As String)
            _interval = value
            _items = Nothing
        End Set
    End Property

    Public Property Projection() As Double
        Get
            Return _projection
        End Get
        Set(ByVal value As Double)
            _projection = value
            _items = Nothing
        End Set
    End Property

    Public Property Edited() As Boolean
        Get
            Return _edited
        End Get
        Set(ByVal value As Boolean)
            _edited = value
            _items = Nothing
        End Set
    End Property

    Public Property DayOfWeek() As Integer
        Get
            Return _dayOfWeek
        End Get
        Set(ByVal value As Integer)
            _dayOfWeek = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Shared Properties "

    Private Shared _empty As MpcSavedData

    Public Shared ReadOnly Property [Empty]() As MpcSavedData
        Get
            ' The instance is created on first access and then shared by all callers; its
            ' sentinels match the constructors' fallbacks, except that the reader path gives
            ' Interval as Nothing.
            If _empty Is Nothing Then
                Dim emptyInstance As New MpcSavedData
                With emptyInstance
                    .MPCDataID = Long.MinValue
                    .MPCItemDetailID = Long.MinValue
                    .Interval = String.Empty
                    .Projection = Double.MinValue
                    .Edited = False
                    .DayOfWeek = Integer.MinValue
                End With
                _empty = emptyInstance
            End If

            Return _empty

        End Get
    End Property

#End Region

#Region " Shared Methods "


#End Region

End Class

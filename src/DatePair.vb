' Holds a begin date and an end date as a serializable MxBusinessObject. It can be built from two
' explicit dates, from the current row of an IDataReader, or from an IDictionary keyed by the same
' column names. Items returns both dates as a name-to-value dictionary that is built on first read
' and then cached. Each property setter throws that cache away, so the next read rebuilds it with
' the new value.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Collections.Generic


<Serializable()> Partial Public Class DatePair
    Inherits MxBusinessObject

#Region "Properties"
    Private _iPeriodBegin_dt As Date
    Public Property iPeriodBegin_dt() As Date
        Get
            Return _iPeriodBegin_dt
        End Get
        Set(ByVal value As Date)
            _iPeriodBegin_dt = value
            ' Dropping the cached dictionary here makes the next Items read rebuild it; without
            ' this, Items would keep returning the old begin date after a change.
            _items = Nothing
        End Set
    End Property

    Private _iPeriodEnd_dt As Date
    Public Property iPeriodEnd_dt() As Date
        Get
            Return _iPeriodEnd_dt
        End Get
        Set(ByVal value As Date)
            _iPeriodEnd_dt = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"
    Public Sub New()
    End Sub

    Public Sub New(ByVal iPeriodBegin_dt As Date, ByVal iPeriodEnd_dt As Date)
        _iPeriodBegin_dt = iPeriodBegin_dt
        _iPeriodEnd_dt = iPeriodEnd_dt
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on and never calls Read, so the caller must
    ''' position it first. The default closeAfterRead of True closes the reader after one row, which
    ''' is why DatePairList passes False while it loops.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _iPeriodBegin_dt = MxDataUtility.TryGetValueFromReader(reader, "iPeriodBegin_dt", MxConstants.DATETIME_NULL)
        _iPeriodEnd_dt = MxDataUtility.TryGetValueFromReader(reader, "iPeriodEnd_dt", MxConstants.DATETIME_NULL)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' Uses the same key names as the reader columns and the Items keys, so a dictionary taken
        ' from Items can be passed back in.
        _iPeriodBegin_dt = MxDataUtility.TryGetValueFromDictionary(dictionary, "iPeriodBegin_dt", MxConstants.DATETIME_NULL)
        _iPeriodEnd_dt = MxDataUtility.TryGetValueFromDictionary(dictionary, "iPeriodEnd_dt", MxConstants.DATETIME_NULL)
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Lazily built cache behind Items; Nothing means it must be rebuilt. Constructors write the
    ''' fields directly, which works only because this is still Nothing at that point.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The cached dictionary object itself is returned, so any change a caller makes to it
            ' stays visible on later reads until a setter clears the cache.
            If Not (_items Is Nothing) Then
                Return _items
            End If

            _items = New Dictionary(Of String, Object)
            _items.Add("iPeriodBegin_dt", _iPeriodBegin_dt)
            _items.Add("iPeriodEnd_dt", _iPeriodEnd_dt)
            Return _items
        End Get
    End Property
#End Region

#Region "Functions"
    Private Shared _empty As DatePair
    ''' <summary>
    ''' Built once on first use and then reused, so every caller of Empty gets the same object, with
    ''' both dates set to MxConstants.DATETIME_NULL.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As DatePair
        Get
            If Not (_empty Is Nothing) Then
                Return _empty
            End If

            Dim emptyInstance As New DatePair
            With emptyInstance
                .iPeriodBegin_dt = MxConstants.DATETIME_NULL
                .iPeriodEnd_dt = MxConstants.DATETIME_NULL
            End With
            _empty = emptyInstance
            Return _empty
        End Get
    End Property
#End Region
End Class

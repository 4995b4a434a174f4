' Holds an opening date and a closing date as a serializable MxBusinessObject. It can be built
' from two dates, from the current IDataReader row, from an IDictionary, or by copying another
' SimpleMonth. Items gives a cached name-to-value view of both dates, which each setter clears.
' Empty hands out one shared instance with both dates set to MxConstants.DATETIME_NULL.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Collections.Generic


<Serializable()> Partial Public Class SimpleMonth
    Inherits MxBusinessObject

#Region "Properties"
    Private _monthOpen As Date
    Public Property MonthOpen() As Date
        Get
            Return _monthOpen
        End Get
        Set(ByVal value As Date)
            _monthOpen = value
            ' Without clearing _items, a later Items read would still report the previous
            ' MonthOpen.
            _items = Nothing
        End Set
    End Property

    Private _monthClose As Date
    Public Property MonthClose() As Date
        Get
            Return _monthClose
        End Get
        Set(ByVal value As Date)
            _monthClose = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"
    Public Sub New()
    End Sub

    Public Sub New(ByVal monthOpen As Date, ByVal monthClose As Date)
        _monthOpen = monthOpen
        _monthClose = monthClose
    End Sub

    ''' <summary>
    ''' Takes values from the current row only, with MxConstants.DATETIME_NULL passed as the default
    ''' for each date. It closes the reader unless closeAfterRead is False, which SimpleMonthList
    ''' passes between rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _monthOpen = MxDataUtility.TryGetValueFromReader(reader, "MonthOpen", MxConstants.DATETIME_NULL)
        _monthClose = MxDataUtility.TryGetValueFromReader(reader, "MonthClose", MxConstants.DATETIME_NULL)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _monthOpen = MxDataUtility.TryGetValueFromDictionary(dictionary, "MonthOpen", MxConstants.DATETIME_NULL)
        _monthClose = MxDataUtility.TryGetValueFromDictionary(dictionary, "MonthClose", MxConstants.DATETIME_NULL)
    End Sub

    ''' <summary>
    ''' Goes through the setters, so the copy starts with no cached dictionary and builds its own on
    ''' first read.
    ''' </summary>
    Public Sub New(ByVal source As SimpleMonth)
        Me.MonthOpen = source.MonthOpen
        Me.MonthClose = source.MonthClose
    End Sub

#End Region

#Region "Methods"
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The cached dictionary itself is returned, so a caller's changes to it stay in place
            ' until a setter runs.
            If Not (_items Is Nothing) Then
                Return _items
            End If

            _items = New Dictionary(Of String, Object)
            _items.Add("MonthOpen", _monthOpen)
            _items.Add("MonthClose", _monthClose)
            Return _items
        End Get
    End Property
#End Region

#Region "Functions"
    Private Shared _empty As SimpleMonth
    ''' <summary>
    ''' Built once and then shared, so a change to the returned object is seen by every later
    ''' caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SimpleMonth
        Get
            If Not (_empty Is Nothing) Then
                Return _empty
            End If

            Dim emptyInstance As New SimpleMonth
            With emptyInstance
                .MonthOpen = MxConstants.DATETIME_NULL
                .MonthClose = MxConstants.DATETIME_NULL
            End With
            _empty = emptyInstance
            Return _empty
        End Get
    End Property
#End Region
End Class

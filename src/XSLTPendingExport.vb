' Data record pairing a day identifier with its calendar date, built from arguments, a reader row
' or a dictionary. Setters clear the cached Items dictionary so it is rebuilt from the current
' fields. Empty is a lazily created shared placeholder.
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class XSLTPendingExport
    Inherits MxBusinessObject

    Private _mXDayID As Long
    Private _calendarDay As Date

    Public Property MXDayID() As Long
        Get
            Return _mXDayID
        End Get
        Set(ByVal value As Long)
            _mXDayID = value
            _items = Nothing
        End Set
    End Property

    Public Property CalendarDay() As Date
        Get
            Return _calendarDay
        End Get
        Set(ByVal value As Date)
            _calendarDay = value
            _items = Nothing
        End Set
    End Property


#Region "Constructors"


    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal mXDayID As Long, ByVal calendarDay As Date)
        _mXDayID = mXDayID
        _calendarDay = calendarDay
    End Sub

    ''' <summary>
    ''' Reads the current row without advancing; a missing MXDayID gives Long.MinValue and a missing
    ''' CalendarDay gives MxConstants.DATETIME_NULL, the same placeholders Empty uses. Pass False to
    ''' keep the reader open across rows, as the list constructor does.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _mXDayID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "MXDayID", Long.MinValue)
        _calendarDay = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "CalendarDay", MxConstants.DATETIME_NULL)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _mXDayID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "MXDayID", Long.MinValue)
        _calendarDay = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "CalendarDay", MxConstants.DATETIME_NULL)
    End Sub

#End Region

    Private _items As Dictionary(Of String, Object)

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only after a setter has cleared it; the two keys match the property names.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("MXDayID", _mXDayID)
                _items.Add("CalendarDay", _calendarDay)
            End If
            Return _items
        End Get
    End Property

    Private Shared _empty As XSLTPendingExport

    Public Shared ReadOnly Property Empty() As XSLTPendingExport
        Get
            ' One instance shared by all callers of Empty, so changing its properties changes it
            ' everywhere.
            If _empty Is Nothing Then
                Dim emptyInstance As New XSLTPendingExport
                With emptyInstance
                    .MXDayID = Long.MinValue
                    .CalendarDay = MxConstants.DATETIME_NULL
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

End Class

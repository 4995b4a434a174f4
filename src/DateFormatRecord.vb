' Carries a long and a short date format string as one record, built from arguments, a reader row,
' a dictionary or another record. Setters drop the cached Items dictionary so it is rebuilt from
' current values on the next read, and Empty hands out one shared instance with both strings set
' to String.Empty. DateFormatRecordList turns every remaining row of a reader into a record and
' then closes the reader.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> Public Class DateFormatRecord
    Inherits MxBusinessObject

    Private _longDateFormat As String
    Public Property LongDateFormat() As String
        Get
            Return _longDateFormat
        End Get
        Set(ByVal value As String)
            _longDateFormat = value
            _items = Nothing
        End Set
    End Property

    Private _shortDateFormat As String
    Public Property ShortDateFormat() As String
        Get
            Return _shortDateFormat
        End Get
        Set(ByVal value As String)
            _shortDateFormat = value
            _items = Nothing
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(longDateFormat As String, shortDateFormat As String)
        _longDateFormat = longDateFormat
        _shortDateFormat = shortDateFormat
    End Sub

    ''' <summary>
    ''' closeAfterRead must be False when more rows are to be read afterward, since closing here
    ''' ends the reader for the caller too.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _longDateFormat = MxDataUtility.TryGetValueFromReader(reader, "LongDateFormat", DirectCast(Nothing, String))
        _shortDateFormat = MxDataUtility.TryGetValueFromReader(reader, "ShortDateFormat", DirectCast(Nothing, String))
        If closeAfterRead Then reader.Close()
    End Sub

    Sub New(ByVal dictionary As IDictionary)
        ' Defaults here are String.Empty, while the reader constructor defaults to Nothing, so
        ' code testing these fields should allow for both.
        _longDateFormat = MxDataUtility.TryGetValueFromDictionary(dictionary, "LongDateFormat", String.Empty)
        _shortDateFormat = MxDataUtility.TryGetValueFromDictionary(dictionary, "ShortDateFormat", String.Empty)
    End Sub

    Public Sub New(ByVal source As DateFormatRecord)
        ' Strings are immutable, so sharing the source's references still gives an independent
        ' record; later changes to either one do not affect the other.
        Me.LongDateFormat = source.LongDateFormat
        Me.ShortDateFormat = source.ShortDateFormat
    End Sub

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("LongDateFormat", _longDateFormat)
                _items.Add("ShortDateFormat", _shortDateFormat)
            End If

            Return _items
        End Get
    End Property

    Private Shared _empty As DateFormatRecord
    Public Shared ReadOnly Property Empty() As DateFormatRecord
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New DateFormatRecord
                With emptyInstance
                    .LongDateFormat = String.Empty
                    .ShortDateFormat = String.Empty
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

End Class

<Serializable()> Public Class DateFormatRecordList
    Inherits List(Of DateFormatRecord)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()

        Do While reader.Read()
            MyBase.Add(New DateFormatRecord(reader, False))
        Loop

        ' Closes the reader only if it is still open, since the row constructors called above are
        ' told not to close it.
        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class

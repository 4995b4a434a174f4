' Wraps a single integer total as a serializable business object, filled from an explicit value,
' the current row of a data reader, or a dictionary, with Integer.MinValue marking a missing
' total. Setting TotalLog clears the cached Items dictionary so that it is rebuilt with the new
' value.
Imports System.Xml

<Serializable()>
Public Class AdjustLogCheck
    Inherits MxBusinessObject

#Region "Private Members"
    Private _totalLog As Integer
    Private Shared _empty As AdjustLogCheck
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Construction"

    Public Sub New()
    End Sub

    Public Sub New(ByVal totalLog As Integer)
        _totalLog = totalLog
    End Sub

    ''' <summary>
    ''' Reads the "TotalLog" column of the reader's current row, so the caller must already have
    ''' called Read. closeAfterRead defaults to True; list loaders pass False so the reader stays
    ''' open for the next row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, _
                   Optional ByVal closeAfterRead As Boolean = True)

        _totalLog = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TotalLog", Integer.MinValue)

        If (closeAfterRead) Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _totalLog = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TotalLog", Integer.MinValue)
    End Sub

#End Region

#Region "Public Properties"
    Public Property TotalLog() As Integer
        Get
            Return _totalLog
        End Get
        Set(ByVal value As Integer)
            _totalLog = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Never call this property unless you really need a copy of all the values in one 
    ''' object.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built once per change and then reused, so a dictionary already handed out keeps the
            ' old total after TotalLog is set.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TotalLog", _totalLog)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Built once and shared, with TotalLog set to Integer.MinValue as the missing-value marker.
    ''' </summary>
    Public Shared ReadOnly Property Empty As AdjustLogCheck
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New AdjustLogCheck
                emptyInstance.TotalLog = Integer.MinValue
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

End Class

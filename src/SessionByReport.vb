''' <summary>
''' Pairs a Long report identifier with a string value, set through the two-argument constructor or
''' the overridable properties, which read and write the same private fields.
''' </summary>
Public Class SessionByReport
    ''' <summary>
    ''' ReportId stays 0 and Value stays Nothing until they are set.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores both arguments unchecked, writing the fields directly, so an override of either
    ''' property setter is not called here.
    ''' </summary>
    Public Sub New(ByVal reportId As Long, ByVal value As String)
        _reportId = reportId
        _value = value
    End Sub

    ''' <summary>
    ''' Overridable lets a derived class replace either accessor; this default keeps no validation.
    ''' </summary>
    Public Overridable Property ReportId() As Long
        Get
            Return _reportId
        End Get
        Set(ByVal Value As Long)
            _reportId = Value
        End Set
    End Property

    Public Overridable Property Value() As String
        Get
            Return _value
        End Get
        Set(ByVal Value As String)
            _value = Value
        End Set
    End Property

    Private _reportId As Long
    Private _value As String
End Class

' Collects BoxReport rows from a data reader and hands them back either as a base-type list or as
' a data reader over BoxReport's property information.
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()>
Public Class BoxReportList
    Inherits List(Of BoxReport)

    Public Sub New()
        'intentionally blank
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        While reader.Read
            Me.Add(New BoxReport(reader, False))
        End While
        ' The reader is closed here only after Read has returned False for the last time.
        If Not reader.IsClosed Then reader.Close()
    End Sub

    Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
        Return New Generic.List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of BoxReport)
        Return New MxBusinessObjectDataReader(Of BoxReport)(Me, BoxReport.PropertyInformation)
    End Function
End Class

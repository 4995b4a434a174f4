Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
<Serializable()> _
Public Class LabourMarkerList
    Inherits List(Of LabourMarker)

    Public Sub New()
        MyBase.new()
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        While reader.Read()
            ' Rows are built with closeAfterRead False so the reader survives the loop. The
            ' reader is closed once, below.
            Add(New LabourMarker(reader, False))
        End While

        ' Always closes the reader; callers cannot keep it open.
        If Not reader.IsClosed Then reader.Close()
    End Sub

    ''' <summary> Convert to a list of the base record type, can be used
    '''  to populate a control bound to mx.common.domain.entity for example </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class

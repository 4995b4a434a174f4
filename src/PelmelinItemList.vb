' Loads one PelmelinItem per row of an IDataReader. Each item is built with closeAfterRead False
' so the reader stays open across rows, and this list closes it once Read returns False.
' ToBusinessObjectList widens the items to MxBusinessObject.
Imports System.Data

Imports RENVATEC.Utilities

#Region " Generated on 6/20/2011	10:45:28 AM "
<Serializable()> _
Public Class PelmelinItemList
    Inherits System.Collections.Generic.List(Of PelmelinItem)

    Public Sub New()
    End Sub

    Public Sub New(reader As IDataReader)
        While reader.Read()
            Add(New PelmelinItem(reader, False))
        End While
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

#Region "ToBusinessObjectList"

    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
        Return New System.Collections.Generic.List(Of MxBusinessObject)(ToArray())
    End Function

#End Region

End Class
#End Region

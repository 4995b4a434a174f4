' Collects MxPeriod objects from a data reader or a DataTable and exposes them as a base-type list
' or as a reader built from MxPeriod.PropertyInformation.
Imports RENVATEC.Utilities

<Serializable()> Public Class MxPeriodList
    Inherits List(Of MxPeriod)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        MyBase.New()
        Do While reader.Read()
            Me.Add(New MxPeriod(reader, False))
        Loop
        ' Each row is built with False so the reader stays open for the next Read, and the reader
        ' is then closed here in every case, with no option to keep it open.
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal table As DataTable)
        MyBase.New()
        For Each row As DataRow In table.Rows
            Me.Add(New MxPeriod(row))
        Next
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of MxPeriod)
        Return New MxBusinessObjectDataReader(Of MxPeriod)(Me, MxPeriod.PropertyInformation)
    End Function

End Class

''' <summary>
''' Fills a serializable list of DefaultStoreItemSettings from a data reader and can return it as an
''' EntityBase list or as a business-object reader over itself.
''' </summary>
<Serializable()> _
Public Class DefaultStoreItemSettingsList
    Inherits System.Collections.Generic.List(Of DefaultStoreItemSettings)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of DefaultStoreItemSettings))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        ' The one-argument form closes the reader after the last row; use the two-argument form
        ' with False to leave it open for the caller.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        Try
            Do While reader.Read()
                MyBase.Add(New DefaultStoreItemSettings(reader, False))
            Loop
        Finally
            'close the reader here
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)

        ' ToArray snapshots the element references, so the returned list is a separate container
        ' holding the same objects.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)

    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of DefaultStoreItemSettings)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of DefaultStoreItemSettings)(Me, DefaultStoreItemSettings.ReaderPropertyInformation)
    End Function
End Class

#Region "ExternalItemSummaryImportList Class"
''' <summary>
''' List of ExternalItemSummaryImport Objects
''' </summary>
<System.Serializable(), _
    System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2237:MarkISerializableTypesWithSerializable")> _
Public Class ExternalItemSummaryImportList
    Inherits List(Of ExternalItemSummaryImport)

#Region " Construction "
    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="reader">Data Reader</param>
    ''' <param name="closeAfterRead">true/false</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads every remaining row into a new element, so an exhausted reader gives an empty
        ' list. Elements are built with closeAfterRead False, keeping the reader open until the
        ' loop ends.
        Try
            While reader.Read()
                Add(New ExternalItemSummaryImport(reader, False))
            End While
        Finally
            ' Close the reader.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                ' Closed only when requested and not already closed. Callers can pass False to keep
                ' reading further result sets.
                reader.Close()
            End If
        End Try
    End Sub

#End Region

#Region " Convenience Methods "

    ''' <summary>
    ''' Convenience method to explicitly create a list of base entities from this list.
    ''' </summary>
    ''' <returns>List of EntityBase.</returns>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' Ensure references are not shared between these two copies.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Convenience method to return a MxBusinessObjectDataReader for this list.
    ''' </summary>
    ''' <returns>MxBusinessObjectDataReader of ExternalItemSummaryImport objects in this list</returns>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ExternalItemSummaryImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ExternalItemSummaryImport)(Me, ExternalItemSummaryImport.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Create a copy of this list (with copies of of the ExternalItemSummaryImport Objects)
    ''' </summary>
    ''' <returns>Copy of ExternalItemSummaryImportList</returns>
    Public Function Copy() As ExternalItemSummaryImportList
        Dim result As New ExternalItemSummaryImportList
        ' Each element goes through its copy constructor, so the result holds new instances rather
        ' than the same objects. An empty list yields an empty copy.
        For Each item As ExternalItemSummaryImport In Me
            result.Add(New ExternalItemSummaryImport(item))
        Next
        Return result
    End Function

#End Region

End Class
#End Region

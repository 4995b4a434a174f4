#Region "CustomIDMappedItemImportList Class"
''' <summary>
''' List of CustomIDMappedItemImport Objects
''' </summary>
<System.Serializable(), _
    System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2237:MarkISerializableTypesWithSerializable")> _
Public Class CustomIDMappedItemImportList
    Inherits List(Of CustomIDMappedItemImport)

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
        ' Consumes all remaining rows, so an exhausted reader gives an empty list. Elements get
        ' closeAfterRead False so the reader survives until the loop ends.
        Try
            While reader.Read()
                Add(New CustomIDMappedItemImport(reader, False))
            End While
        Finally
            ' Close the reader.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                ' The reader is left open when closeAfterRead is False, so the caller can keep reading
                ' from it.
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
    ''' <returns>MxBusinessObjectDataReader of CustomIDMappedItemImport objects in this list</returns>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of CustomIDMappedItemImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of CustomIDMappedItemImport)(Me, CustomIDMappedItemImport.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Create a copy of this list (with copies of of the CustomIDMappedItemImport Objects)
    ''' </summary>
    ''' <returns>Copy of CustomIDMappedItemImportList</returns>
    Public Function Copy() As CustomIDMappedItemImportList
        Dim result As New CustomIDMappedItemImportList
        ' Each element goes through its copy constructor, so the copy holds new instances instead
        ' of shared references.
        For Each item As CustomIDMappedItemImport In Me
            result.Add(New CustomIDMappedItemImport(item))
        Next
        Return result
    End Function

#End Region

End Class
#End Region

#Region "Generated Code"

#Region "CustomIDMappedItemGroupImportList Class"
''' <summary>
''' List of CustomIDMappedItemGroupImport Objects
''' </summary>
<System.Serializable(), _
    System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2237:MarkISerializableTypesWithSerializable")> _
Public Class CustomIDMappedItemGroupImportList
    Inherits List(Of CustomIDMappedItemGroupImport)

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
        ' Reads every remaining row into a new element, so an exhausted reader yields an empty
        ' list. Passing False keeps the reader open between rows.
        Try
            While reader.Read()
                Add(New CustomIDMappedItemGroupImport(reader, False))
            End While
        Finally
            ' Close the reader.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                ' Closed only when closeAfterRead is True and the reader is still open. Pass False to
                ' keep using the reader after the list is built.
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
    ''' <returns>MxBusinessObjectDataReader of CustomIDMappedItemGroupImport objects in this list</returns>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of CustomIDMappedItemGroupImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of CustomIDMappedItemGroupImport)(Me, CustomIDMappedItemGroupImport.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Create a copy of this list (with copies of of the CustomIDMappedItemGroupImport Objects)
    ''' </summary>
    ''' <returns>Copy of CustomIDMappedItemGroupImportList</returns>
    Public Function Copy() As CustomIDMappedItemGroupImportList
        Dim result As New CustomIDMappedItemGroupImportList
        ' Each element is rebuilt through its copy constructor. Changes to the copy's elements
        ' therefore do not reach this list's elements.
        For Each item As CustomIDMappedItemGroupImport In Me
            result.Add(New CustomIDMappedItemGroupImport(item))
        Next
        Return result
    End Function

#End Region

End Class
#End Region

#End Region

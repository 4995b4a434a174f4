#Region "Generated Code"

#Region "ItemSubGroupList Class"
''' <summary>
''' List of ItemSubGroup Objects
''' </summary>
<System.Serializable(), _
    System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2237:MarkISerializableTypesWithSerializable")> _
Public Class ItemSubGroupList
    Inherits List(Of ItemSubGroup)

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
        ' Consumes all remaining rows, and an exhausted reader gives an empty list. Elements are
        ' built with closeAfterRead False so reading can continue row by row.
        Try
            While reader.Read()
                Add(New ItemSubGroup(reader, False))
            End While
        Finally
            ' Close the reader.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                ' Closes the reader only when asked and only if it is still open.
                reader.Close()
            End If
        End Try
    End Sub

#End Region

#Region " Convenience Methods "

    ''' <summary>
    ''' Convenience method to explicitly create a list of business objects from this list.
    ''' </summary>
    ''' <returns>List of MxBusinessObject.</returns>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Ensure references are not shared between these two copies.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Convenience method to return a MxBusinessObjectDataReader for this list.
    ''' </summary>
    ''' <returns>MxBusinessObjectDataReader of ItemSubGroup objects in this list</returns>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ItemSubGroup)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ItemSubGroup)(Me, ItemSubGroup.ReaderPropertyInformation)
    End Function

#End Region

End Class

#End Region

#End Region

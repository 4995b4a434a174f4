Imports Brinofen.Common.Domain
''' <summary>
''' List of BOMImport rows that can be loaded from a reader, copied, or exposed as a data
''' reader.
''' </summary>
<Serializable()> _
Public Class BOMImportList
    Inherits Generic.List(Of BOMImport)
    ''' <summary>
    ''' Creates a new, empty list of BOMImport.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Creates a new list of BOMImport and fills it with data from an IDataReader.
    ''' </summary>
    ''' <param name="reader">The reader to get the data from.</param>
    ''' <param name="closeAfterRead">Whether or not the reader should be closed before this function exits; default = True</param>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Each row is built with closeAfterRead False so the reader stays open for the next
        ' Read. An empty result set gives an empty list.
        Try
            Do While reader.Read()
                Me.Add(New BOMImport(reader, False))
            Loop
        Finally
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates a new, typed list of Entity objects from the existing list of BOMImports.
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' The new list holds the same BOMImport instances, so edits to an item show in both
        ' lists. Adding or removing entries in one list does not affect the other.
        Return New List(Of EntityBase)(Me.ToArray())
    End Function
    ''' <summary>
    ''' Creates a DataReader from the current list of BOMImports.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of BOMImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of BOMImport)(Me, BOMImport.ReaderPropertyInformation)
    End Function
    ''' <summary>
    ''' Creates a new list of BOMImport objects and copies data from the old ist into the new BOMImports.
    ''' </summary>
    Public Function Copy() As BOMImportList
        Dim new_list As New BOMImportList
        For Each item As BOMImport In Me
            new_list.Add(New BOMImport(item))
        Next

        Return new_list
    End Function
End Class

Imports Brinofen.Common.Domain
''' <summary>
''' List of ComboImport rows that can be loaded from a reader, copied, or exposed as a data
''' reader.
''' </summary>
<Serializable()> _
Public Class ComboImportList
    Inherits Generic.List(Of ComboImport)
    ''' <summary>
    ''' Creates a new, empty list of ComboImport.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Creates a new list of ComboImport and fills it with data from an IDataReader.
    ''' </summary>
    ''' <param name="reader">The reader to get the data from.</param>
    ''' <param name="closeAfterRead">Whether or not the reader should be closed before this function exits; default = True</param>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Rows are built with closeAfterRead False so the reader stays open during the loop.
        ' It is closed below only when requested and still open.
        Try
            Do While reader.Read()
                Me.Add(New ComboImport(reader, False))
            Loop
        Finally
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates a new, typed list of Entity objects from the existing list of ComboImports.
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function
    ''' <summary>
    ''' Creates a DataReader from the current list of ComboImports.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ComboImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ComboImport)(Me, ComboImport.ReaderPropertyInformation)
    End Function
    ''' <summary>
    ''' Creates a new list of ComboImport objects and copies data from the old ist into the new ComboImports.
    ''' </summary>
    Public Function Copy() As ComboImportList
        ' Unlike ToBaseList, each entry is a new ComboImport made by its copy constructor. The
        ' copy can then be changed without touching this list.
        Dim new_list As New ComboImportList
        For Each item As ComboImport In Me
            new_list.Add(New ComboImport(item))
        Next

        Return new_list
    End Function
End Class

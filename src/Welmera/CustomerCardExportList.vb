Imports Brinofen.Common.Domain

Namespace Welmera
<Serializable()>
Public Class CustomerCardExportList
    Inherits List(Of CustomerCardExport)

    ''' <summary>
    ''' Creates a <b>CustomerCardExportList</b> object.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a strongly typed collection with a collection of <b>CustomerCardExport</b> objects.
    ''' </summary>
    ''' <param name="collection"></param>
    Public Sub New(ByVal collection As IEnumerable(Of CustomerCardExport))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Closes the reader once all rows are read. Use the two-argument form to keep it open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Creates a strongly typed collection with a collection of <see cref="CustomerCardExport" /> objects.
    ''' </summary>
    ''' <param name="reader">An IDataReader object</param>
    ''' <param name="closeAfterRead">Close the IDataReader after the read.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Dim entity As CustomerCardExport
        Try
            While reader.Read
                ' False is required. With True the entity constructor closes the reader after the
                ' first row.
                entity = New CustomerCardExport(reader, False)
                MyBase.Add(entity)
            End While
        Finally
            ' The IsClosed check avoids closing twice. When closeAfterRead is False, the caller must
            ' close the reader. No rows gives an empty list.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Converts this generic List to a <see cref="System.Collections.Generic.List" />(Of <see cref="EntityBase" />) class.
    ''' </summary>
    ''' <returns>A <b>List</b> of <b>EntityBase</b> classes</returns>
    Public Function ToBaseList() As List(Of EntityBase)
        ' A separate list holding the same item objects.
        Return New List(Of EntityBase)(ToArray())
    End Function

    ''' <summary>
    ''' Creates a typed DataReader for use with ObjectDataSource controls.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of CustomerCardExport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of CustomerCardExport)(Me, CustomerCardExport.ReaderPropertyInformation)
    End Function

End Class
End Namespace

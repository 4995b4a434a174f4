Imports Brinofen.Common.Domain

Namespace Welmera
<Serializable()>
Public Class ComparableStoreAnalysisReportList
    Inherits List(Of ComparableStoreAnalysisReport)

    ''' <summary>
    ''' Creates a <b>ComparableStoreAnalysisReportList</b> object.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Creates a strongly typed collection with a collection of <b>ComparableStoreAnalysisReport</b> objects.
    ''' </summary>
    ''' <param name="collection"></param>
    Public Sub New(ByVal collection As IEnumerable(Of ComparableStoreAnalysisReport))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Closes the reader once all rows are read. Use the two-argument form to keep it open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Creates a strongly typed collection with a collection of <see cref="ComparableStoreAnalysisReport" /> objects.
    ''' </summary>
    ''' <param name="reader">An IDataReader object</param>
    ''' <param name="closeAfterRead">Close the IDataReader after the read.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Dim entity As ComparableStoreAnalysisReport
        Try
            While reader.Read
                ' False leaves closing to this constructor. The same reader supplies every row.
                entity = New ComparableStoreAnalysisReport(reader, False)
                MyBase.Add(entity)
            End While
        Finally
            ' The IsClosed check avoids closing a reader that is already closed. When closeAfterRead
            ' is False, the caller must close it. A reader with no rows gives an empty list.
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
        ' ToArray copies the list. Adding or removing here leaves this list unchanged, but the
        ' items are the same objects.
        Return New List(Of EntityBase)(ToArray())
    End Function

    ''' <summary>
    ''' Creates a typed DataReader for use with ObjectDataSource controls.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ComparableStoreAnalysisReport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ComparableStoreAnalysisReport)(Me, ComparableStoreAnalysisReport.ReaderPropertyInformation)
    End Function

End Class
End Namespace

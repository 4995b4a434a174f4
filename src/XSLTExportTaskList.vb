Imports Brinofen.Common.Domain

''' <summary>
''' A Typed generic list of <see cref="XSLTExportTask" />.  Has methods to create a DataReader or convert itself to a List of 
''' <see cref="EntityBase" /> objects, and a Copy Method.
''' </summary>
<Serializable()> _
Public Class XSLTExportTaskList
    Inherits List(Of XSLTExportTask)

    ''' <summary>
    ''' Creates an empty list.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of XSLTExportTask))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Closes the reader once every row has been read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads from the reader's current row onward. Each task is built with closeAfterRead False so
    ''' the reader stays open between rows. With closeAfterRead False the caller must close the
    ''' reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                Add(New XSLTExportTask(reader, False))
            End While
        Finally
            If Not (reader.IsClosed) Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Converts this List into an List of BaseBusinessObjects
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        ' Builds the result from a ToArray snapshot, so later adds or removes on this list do not
        ' show in it.
        Return New List(Of EntityBase)(Me.ToArray())
    End Function


    ''' <summary>
    ''' Creates a new <see cref="MxBusinessObjectDataReader(Of TEntity)">MxBusinessObjectDataReader</see> from this List
    ''' </summary>
    ''' <returns>An MxBusinessObjectDataReader from this List</returns>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of XSLTExportTask)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of XSLTExportTask)(Me, XSLTExportTask.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' Individually creates a Copy of each <see cref="XSLTExportTask" /> in a new <see cref="XSLTExportTaskList" />
    ''' </summary>
    ''' <returns>A copy of this list.</returns>
    Public Function Copy() As XSLTExportTaskList
        ' The copy holds new XSLTExportTask instances, so adding or removing items on either list
        ' leaves the other unchanged.
        Dim c As New XSLTExportTaskList
        For Each el As XSLTExportTask In Me
            c.Add(New XSLTExportTask(el))
        Next
        Return c
    End Function

End Class

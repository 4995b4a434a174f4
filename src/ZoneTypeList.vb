Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ZoneTypeList
    Inherits List(Of ZoneType)

    ''' <summary>
    ''' Creates an empty list.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of ZoneType))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Closes the reader once every row has been read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each ZoneType is built with closeAfterRead False so the same reader serves every row.
    ''' Passing False leaves closing to the caller.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                Add(New ZoneType(reader, False))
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
        ' Result is a ToArray snapshot, so later changes to this list are not included.
        Return New List(Of EntityBase)(Me.ToArray())
    End Function


    ''' <summary>
    ''' Creates a new <see cref="MxBusinessObjectDataReader(Of TEntity)">MxBusinessObjectDataReader</see> from this List
    ''' </summary>
    ''' <returns>An MxBusinessObjectDataReader from this List</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ZoneType)
        ' Columns follow ZoneType.ReaderPropertyInformation, which lists the same properties as
        ' PropertyInformation.
        Return New MxBusinessObjectDataReader(Of ZoneType)(Me, ZoneType.ReaderPropertyInformation())
    End Function
End Class

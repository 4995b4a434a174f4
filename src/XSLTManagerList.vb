''' <summary>
''' An Typed List of XSLTManager
''' </summary>
<Serializable()>
Public Class XSLTManagerList
    Inherits List(Of XSLTManager)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of XSLTManager))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Closes the reader once every row has been read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each XSLTManager is built with closeAfterRead False so one reader serves every row. Passing
    ''' False leaves closing to the caller.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                Add(New XSLTManager(reader, False))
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
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' Built from a ToArray snapshot, so it does not follow later changes to this list.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Creates a new MxBusinessObjectDataReader from this List
    ''' </summary>
    ''' <returns>An MxBusinessObjectDataReader from this List</returns>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of XSLTManager)
        ' Column layout comes from XSLTManager.ReaderPropertyInformation.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of XSLTManager)(Me, XSLTManager.ReaderPropertyInformation())
    End Function
End Class

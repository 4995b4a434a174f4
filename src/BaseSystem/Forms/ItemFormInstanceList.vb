Imports Brinofen.Common
Imports RENVATEC.Utilities

Namespace BaseSystem.Forms
<Serializable()> Public Class ItemFormInstanceList
    Inherits List(Of ItemFormInstance)

#Region "Constructors"

    ''' <summary>
    ''' Creates an empty collection of ItemFormInstance
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates the collection  of ItemFormInstance objects from the provided data reader and closes it if asked
    ''' </summary>
    ''' <param name="reader">Datareader that contains the data to build the collection of objects</param>
    ''' <param name="closeAfterRead">Does the reader passed needs to be closed after creating the collection</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        ' Each row is built with closeAfterRead False so the reader stays open for the next Read.
        ' An empty reader gives an empty list. The reader is closed afterwards only when asked and
        ' only if it is not already closed.
        Try
            While reader.Read
                Me.Add(New ItemFormInstance(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

#End Region 'Constructors

#Region "Methods"

    ''' <summary>
    ''' Returns the current collection as a contravariant list of MxBusinessObject
    ''' </summary>
    ''' <returns>A list of MxBusinessObject</returns>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Returns a new list holding the same element instances, not copies.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Creates a MxBusinessObjectDataReader that wraps the current collection as a datareader
    ''' </summary>
    ''' <returns>A valid MxBusinessObjectDataReader filled with the current collection</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ItemFormInstance)
        Return New MxBusinessObjectDataReader(Of ItemFormInstance)( _
            Me, ItemFormInstance.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Creates a copy of the current collection
    ''' </summary>
    ''' <returns>A copy of the current collection</returns>
    Public Function Copy() As ItemFormInstanceList
        Dim Result As New ItemFormInstanceList
        For Each FormInstance As ItemFormInstance In Me
            ' Each element is rebuilt through the ItemFormInstance copy constructor. The result
            ' holds new instances carrying whatever that constructor copies.
            Result.Add(New ItemFormInstance(FormInstance))
        Next

        Return Result
    End Function

#End Region 'Methods

End Class
End Namespace

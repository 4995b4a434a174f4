Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

''' <summary>
''' List of FloatMovement that can be filled from a data reader and handed back out as a reader
''' built from FloatMovement.ReaderPropertyInformation.
''' </summary>
<Serializable()> _
Public Class FloatMovementList
    Inherits List(Of FloatMovement)

#Region "constructors"
    Sub New()
        MyBase.New()
    End Sub

    Public Sub New(collection As IEnumerable(Of FloatMovement))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Create a new list, reading the contents of the data reader
    ''' </summary>
    ''' <param name="reader">datareader to read from</param>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each item is built with closeAfterRead False so it cannot close the reader before
        ' the remaining rows are read. An empty reader gives an empty list, and the reader is
        ' still closed when asked.
        Try
            Do While reader.Read
                Me.Add(New FloatMovement(reader, False))
            Loop
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
#End Region

    ' Changing to generic list requires this method to convert the class so it can be used as a parameter for MxDataCollection
    Public Function ToBaseList() As List(Of EntityBase)
        ' The returned list is a new list. Adding or removing entries there leaves this list
        ' unchanged, but its elements are the same FloatMovement objects.
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Function CreateReader() As MxBusinessObjectDataReader(Of FloatMovement)
        Return New MxBusinessObjectDataReader(Of FloatMovement)(Me, FloatMovement.ReaderPropertyInformation)
    End Function
End Class

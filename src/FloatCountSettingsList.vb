Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

''' <summary>
''' List of FloatCountSettings that can be filled from a data reader and handed back out as a
''' reader built from FloatCountSettings.ReaderPropertyInformation.
''' </summary>
<Serializable()> _
Public Class FloatCountSettingsList
    Inherits List(Of FloatCountSettings)

#Region "constructors"
    Sub New()
        MyBase.New()
    End Sub

    Public Sub New(collection As IEnumerable(Of FloatCountSettings))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Create a new list, reading the contents of the data reader
    ''' </summary>
    ''' <param name="reader">datareader to read from</param>
    Public Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub
    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        ' Each item is built with closeAfterRead False so it cannot close the reader before
        ' the remaining rows are read. An empty reader gives an empty list, and the reader is
        ' still closed when asked.
        Try
            Do While reader.Read
                Me.Add(New FloatCountSettings(reader, False))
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
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Function CreateReader() As MxBusinessObjectDataReader(Of FloatCountSettings)
        Return New MxBusinessObjectDataReader(Of FloatCountSettings)(Me, FloatCountSettings.ReaderPropertyInformation)
    End Function
End Class

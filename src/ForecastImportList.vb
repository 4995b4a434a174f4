''' <summary>
''' Loads ForecastImport records into a typed list, either from data reader rows (one element per
''' row, in read order) or from any ForecastImport sequence. The list converts to an EntityBase
''' list, to an MxBusinessObjectDataReader described by ForecastImport.ReaderPropertyInformation,
''' and to a copy built element by element.
''' </summary>
<Serializable()> _
Public Class ForecastImportList
    Inherits System.Collections.Generic.List(Of ForecastImport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of Brinofen.BusinessObjects.ForecastImport))
        MyBase.New(collection)
    End Sub


    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' An exception from Read or a row constructor propagates after the close below.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New Brinofen.BusinessObjects.ForecastImport(reader, False))
            End While
        Finally
            ' The IsClosed check avoids closing a reader that is already closed. With
            ' closeAfterRead False the caller keeps ownership and must close the reader itself.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
        Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.ForecastImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.ForecastImport)(Me, Brinofen.BusinessObjects.ForecastImport.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' The copy has the same count and order as this list, and each entry is a new ForecastImport
    ''' built from the original.
    ''' </summary>
    Public Function Copy() As ForecastImportList
        Dim copyList As New ForecastImportList()
        For Each item As Brinofen.BusinessObjects.ForecastImport In Me
            copyList.Add(New Brinofen.BusinessObjects.ForecastImport(item))
        Next

        Return copyList
    End Function

End Class

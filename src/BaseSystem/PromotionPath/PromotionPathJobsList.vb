' A list of promotion path job entities, filled from every remaining row of a data reader,
' convertible to an EntityBase list or a business-object reader, and copyable item by item.
Imports Brinofen.Common.Domain

Namespace BaseSystem.PromotionPath

    <Serializable()>
    Public Class PromotionPathJobsList
            Inherits List(Of PromotionPathJobs)


#Region "CONSTRUCTOR(S)"
            Public Sub New()
                    'do nothing..
            End Sub

            Public Sub New(ByVal collection As IEnumerable(Of PromotionPathJobs))
                    MyBase.New(collection)
            End Sub

            Public Sub New(ByVal reader As IDataReader)
                    Me.New(reader, True)
            End Sub

            ''' <summary>
            ''' Rows are read until Read returns False; each entity is told not to close the reader,
            ''' and the Finally block closes it here when requested, including after an exception.
            ''' </summary>
            Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
                    Try
                            Do While reader.Read
                                    Add(New PromotionPathJobs(reader, False))
                            Loop
                    Finally
                            If Not reader.IsClosed AndAlso closeAfterRead Then
                                    reader.Close()
                            End If
                    End Try
            End Sub

#End Region


#Region "METHOD(S)"
            Public Function ToBaseList() As List(Of EntityBase)
                    ' ToArray takes a snapshot of the list, but the elements are the same entity
                    ' references.
                    Return New List(Of EntityBase)(ToArray())
            End Function

            Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PromotionPathJobs)
                    Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PromotionPathJobs)(Me, PromotionPathJobs.ReaderPropertyInformation())
            End Function

            ''' <summary>
            ''' Copies are made one element at a time through the PromotionPathJobs copy
            ''' constructor, so the result does not share entity objects with this list.
            ''' </summary>
            Public Function Copy() As PromotionPathJobsList
                    Dim copiedList As New PromotionPathJobsList
                    For Each jobsItem As PromotionPathJobs In Me
                            copiedList.Add(New PromotionPathJobs(jobsItem))
                    Next
                    Return copiedList
            End Function
#End Region

    End Class
End Namespace

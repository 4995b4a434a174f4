' A list of promotion path job action entities that can be filled from every remaining row of a
' data reader, turned into an EntityBase list, wrapped in a business-object reader that uses the
' entity's property information, or duplicated item by item.
Imports Brinofen.Common.Domain

Namespace BaseSystem.PromotionPath

    <Serializable()>
    Public Class PromotionPathJobActionsList
            Inherits List(Of PromotionPathJobActions)


#Region "CONSTRUCTOR(S)"
            Public Sub New()
                    'do nothing..
            End Sub

            Public Sub New(ByVal collection As IEnumerable(Of PromotionPathJobActions))
                    MyBase.New(collection)
            End Sub

            Public Sub New(ByVal reader As IDataReader)
                    Me.New(reader, True)
            End Sub

            ''' <summary>
            ''' Each row is built with closeAfterRead False so the loop keeps reading; the Finally
            ''' block closes the reader even if a row throws, unless the caller asked to keep it
            ''' open.
            ''' </summary>
            Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
                    Try
                            Do While reader.Read
                                    Add(New PromotionPathJobActions(reader, False))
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
                    ' The new list holds the same entity objects, not copies, so edits made
                    ' through it affect this list's items.
                    Return New List(Of EntityBase)(ToArray())
            End Function

            Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PromotionPathJobActions)
                    Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PromotionPathJobActions)(Me, PromotionPathJobActions.ReaderPropertyInformation())
            End Function

            ''' <summary>
            ''' Each item is rebuilt with the copy constructor, so changing a copied item does not
            ''' change the original.
            ''' </summary>
            Public Function Copy() As PromotionPathJobActionsList
                    Dim copiedList As New PromotionPathJobActionsList
                    For Each jobActionsItem As PromotionPathJobActions In Me
                            copiedList.Add(New PromotionPathJobActions(jobActionsItem))
                    Next
                    Return copiedList
            End Function
#End Region

    End Class
End Namespace

' A list of PromotionPath entities that can be loaded from a data reader's rows, converted to an
' EntityBase list, exposed as a business-object reader, or copied entity by entity.
Imports Brinofen.Common.Domain

Namespace BaseSystem.PromotionPath

    <Serializable()>
    Public Class PromotionPathList
            Inherits List(Of PromotionPath)


#Region "CONSTRUCTOR(S)"
            Public Sub New()
                    'do nothing..
            End Sub

            Public Sub New(ByVal collection As IEnumerable(Of PromotionPath))
                    MyBase.New(collection)
            End Sub

            Public Sub New(ByVal reader As IDataReader)
                    Me.New(reader, True)
            End Sub

            ''' <summary>
            ''' Passing False to each PromotionPath keeps the reader open between rows; the reader
            ''' is closed once, in Finally, only when closeAfterRead is True and it is not already
            ''' closed.
            ''' </summary>
            Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
                    Try
                            Do While reader.Read
                                    Add(New PromotionPath(reader, False))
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
                    ' The EntityBase list shares its elements with this list; only the list
                    ' container is new.
                    Return New List(Of EntityBase)(ToArray())
            End Function

            Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PromotionPath)
                    Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PromotionPath)(Me, PromotionPath.ReaderPropertyInformation())
            End Function

            ''' <summary>
            ''' Each entity is duplicated by the PromotionPath copy constructor, so edits made to
            ''' the copy stay separate from the original.
            ''' </summary>
            Public Function Copy() As PromotionPathList
                    Dim copiedList As New PromotionPathList
                    For Each pathItem As PromotionPath In Me
                            copiedList.Add(New PromotionPath(pathItem))
                    Next
                    Return copiedList
            End Function
#End Region

    End Class
End Namespace

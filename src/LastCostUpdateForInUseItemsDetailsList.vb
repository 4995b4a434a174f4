' Collects LastCostUpdateForInUseItemsDetails rows, either copied from an existing sequence or
' read one per row from a data reader that is closed in a Finally block when asked. ToBaseList and
' CreateReader expose the same elements as a list of EntityBase or as a data reader over the
' ReaderPropertyInformation properties.
Imports System.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class LastCostUpdateForInUseItemsDetailsList

    Inherits System.Collections.Generic.List(Of LastCostUpdateForInUseItemsDetails)


#Region " Constructors "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copies the element references, so the new list shares its objects with the source.
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of LastCostUpdateForInUseItemsDetails))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)

    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read

                Me.Add(New LastCostUpdateForInUseItemsDetails(reader, False))

            End While
        Finally
            ' Runs even when building a row throws; the reader is closed only if asked and still
            ' open.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub

#End Region

#Region " Methods and Functions "

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of LastCostUpdateForInUseItemsDetails)
        Return New MxBusinessObjectDataReader(Of LastCostUpdateForInUseItemsDetails)(Me, LastCostUpdateForInUseItemsDetails.ReaderPropertyInformation)
    End Function

#End Region

End Class

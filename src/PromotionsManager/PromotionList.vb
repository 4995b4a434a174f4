Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports RENVATEC.Utilities

Namespace PromotionsManager
    ''' <summary>
    ''' Promotion business object list.
    ''' </summary>
    <Serializable()> _
    Public Class PromotionList
        Inherits List(Of Promotion)

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            ' Each row gets False so the item leaves the reader open for the next Read.
            Try
                Do While reader.Read()
                    Me.Add(New Promotion(reader, False))
                Loop
            Finally
                ' When closeAfterRead is False, the exhausted reader is handed back open for the
                ' caller to use and close.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Copy all the objects in the collection to a new list of MxBusinessObjects
        ''' </summary>
        ''' <returns>A List of MxBusinessObjects</returns>
        ''' <remarks></remarks>
        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            Return New List(Of MxBusinessObject)(ToArray())
        End Function

        ''' <summary>
        ''' Create a MxBusinessObjectDataReader from this list.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of Promotion)
            ' Columns are the twelve properties from Promotion.ReaderPropertyInformation.
            Return New MxBusinessObjectDataReader(Of Promotion)(Me, Promotion.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' Copy this list and its contents
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Copy() As PromotionList
            ' Unlike ToBusinessObjectList, each element is rebuilt through the copy constructor,
            ' so editing a copied Promotion leaves the original untouched.
            Dim returnValue As New PromotionList
            For Each item As Promotion In Me
                returnValue.Add(New Promotion(item))
            Next
            Return returnValue
        End Function

    End Class

End Namespace

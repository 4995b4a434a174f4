' Collects LatestTransactionData objects from a data reader. It can also return them as a list of
' MxBusinessObject or expose them through an MxBusinessObjectDataReader built from
' LatestTransactionData.ReaderPropertyInformation.
Imports System.Collections.Generic
Imports RENVATEC.Utilities

Namespace Welmera

    <Serializable()> _
    Public Class LatestTransactionDataList
        Inherits List(Of LatestTransactionData)

#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            MyBase.New()
            Try
                While reader.Read
                    ' False keeps each item from closing the reader, which the loop still needs
                    ' for the following rows.
                    Me.Add(New LatestTransactionData(reader, False))
                End While
            Finally
                ' Runs even when an item constructor throws, closing the reader if it is still
                ' open and closeAfterRead is True.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

#End Region

#Region "Public Methods"

        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            ' Returns a new list holding the same objects; adding to it or removing from it does
            ' not change this one.
            Return New List(Of MxBusinessObject)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of LatestTransactionData)
            Return New MxBusinessObjectDataReader(Of LatestTransactionData)(Me, LatestTransactionData.ReaderPropertyInformation)
        End Function
#End Region

    End Class

End Namespace

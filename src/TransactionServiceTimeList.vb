' A list of TransactionServiceTime filled from each remaining row of a data reader, or copied from
' another sequence. It can be widened to a list of EntityBase, or read back through a data reader
' that uses the element's ReaderPropertyInformation.
Option Strict On
Option Explicit On

Imports System.Data
Imports Brinofen.Common.Domain
<Serializable()> Public Class TransactionServiceTimeList
    Inherits List(Of TransactionServiceTime)
#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of TransactionServiceTime))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            ' Each element reads the row Read just advanced to and is told not to close the
            ' reader. When closeAfterRead is True, the Finally block closes it once, even if an
            ' element fails.
            Do While reader.Read
                Me.Add(New TransactionServiceTime(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
#End Region

#Region " Methods "
    Public Function ToBaseList() As List(Of EntityBase)
        ' Copies the current items into a new list, so later adds or removes on either list leave
        ' the other unchanged.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function
#End Region

#Region " Interface Implementations "
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionServiceTime)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionServiceTime)(Me, TransactionServiceTime.ReaderPropertyInformation)
    End Function
#End Region
End Class

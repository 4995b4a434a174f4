' Holds EntityFee items and fills them from a reader, from another sequence, or by copying itself.
' The reader constructor wraps its loop in Try/Finally and closes the reader only when
' closeAfterRead is True, so a caller passing False keeps ownership of it.
Imports Brinofen.Common.Domain

''' <exclude />
<Serializable()>
Public Class EntityFeeList
    Inherits List(Of EntityFee)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of EntityFee))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            ' The Finally block runs even if creating an EntityFee throws, so the close rule holds
            ' on failure too.
            Do While reader.Read()
                MyBase.Add(New EntityFee(reader, False))
            Loop
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityFee)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityFee)(Me, EntityFee.ReaderPropertyInformation())
    End Function

    Public Function Copy() As EntityFeeList
        Dim newList As New EntityFeeList

        For Each fee As EntityFee In Me
            ' Each element goes through the EntityFee constructor that takes an EntityFee, so the
            ' result is a separate list, not a second reference to this one.
            newList.Add(New EntityFee(fee))
        Next

        Return newList
    End Function

End Class

' Holds SimpleOrder objects loaded from a data reader. It can convert them to a list of
' EntityBase, expose them through an MxBusinessObjectDataReader, or produce an element-by-element
' copy.
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class SimpleOrderList
    Inherits System.Collections.Generic.List(Of SimpleOrder)

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            Do While reader.Read
                MyBase.Add(New SimpleOrder(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                ' Finally runs even after a row throws; the reader is closed there only if it is
                ' still open and closeAfterRead is True.
                If (closeAfterRead) Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SimpleOrder)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SimpleOrder)(Me, SimpleOrder.ReaderPropertyInformation)
    End Function

    Public Function Copy() As SimpleOrderList
        Dim nlist As New SimpleOrderList()
        For Each element As SimpleOrder In Me
            ' Each element goes through the SimpleOrder constructor that takes a SimpleOrder, so
            ' the new list holds new objects rather than the same references.
            nlist.Add(New SimpleOrder(element))
        Next
        Return nlist
    End Function

End Class

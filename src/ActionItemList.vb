' Holds ActionItem objects, built empty, from a sequence, or by reading every row of a data
' reader, and can be cast to an EntityBase list, exposed as a reader, or copied item by item.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

<Serializable()> Public Class ActionItemList
    Inherits List(Of ActionItem)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of ActionItem))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' The Finally block closes an open reader even when building a row throws, but only if
    ''' closeAfterRead is True, as the one-argument overload passes.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            Do While reader.Read()
                MyBase.Add(New ActionItem(reader, False))
            Loop
        Finally
            If Not reader.IsClosed AndAlso closeAfterRead Then reader.Close()
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        ' The array cast relies on array covariance and fails at run time unless ActionItem
        ' derives from EntityBase.
        Return New List(Of EntityBase)(CType(ToArray(), IEnumerable(Of EntityBase)))
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ActionItem)
        Return New MxBusinessObjectDataReader(Of ActionItem)(Me, ActionItem.ReaderPropertyInformation())
    End Function

    Public Function Copy() As ActionItemList
        Dim copiedList As New ActionItemList
        For Each ai As ActionItem In Me
            ' Each element is a new ActionItem instance, so the copy holds no item object of the
            ' original.
            copiedList.Add(New ActionItem(ai))
        Next
        Return copiedList
    End Function
End Class

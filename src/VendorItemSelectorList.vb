' Collects VendorItemSelector objects from an existing sequence or from every remaining row of a
' data reader. It can hand them back as a base-typed list or as a reader over the items. Each row
' is turned into an item by the VendorItemSelector row constructor, and only the reader
' constructors touch the database reader.
Imports Brinofen.Common.Domain

<Serializable()> Public Class VendorItemSelectorList
    Inherits List(Of VendorItemSelector)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of VendorItemSelector))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                ' Passing False stops each item from closing the shared reader after its own row.
                Me.Add(New VendorItemSelector(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                Else
                    'We will leave it open for the caller to handle.
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorItemSelector)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorItemSelector)(Me, VendorItemSelector.ReaderPropertyInformation)
    End Function

End Class

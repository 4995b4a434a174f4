' Holds VendorPricingImport objects loaded from a sequence or from every row of a data reader. It
' offers a base-typed list, a reader view over the items, and a copy in which each element is
' newly constructed from its source item. Reader loading closes the reader in a Finally block
' unless the caller asks to keep it open.
Imports Brinofen.Common.Domain

<Serializable()> Public Class VendorPricingImportList
    Inherits List(Of VendorPricingImport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of VendorPricingImport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                Me.Add(New VendorPricingImport(reader, False))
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

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorPricingImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorPricingImport)(Me, VendorPricingImport.ReaderPropertyInformation)
    End Function

    Public Function Copy() As VendorPricingImportList
        Dim returnList As New VendorPricingImportList
        ' Each element goes through the VendorPricingImport constructor that takes an existing
        ' item, so the new list holds different objects from this one, in the same order.
        For Each it As VendorPricingImport In Me
            'FCP-1161 - need a deep clone that points to different MBO object
            returnList.Add(New VendorPricingImport(it))
        Next
        Return returnList
    End Function
End Class

' Wraps List(Of VendorImport) so the list can be handed on as plain EntityBase items, exposed
' through a business-object data reader, or duplicated item by item.
Option Strict On

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class VendorImportList
    Inherits List(Of VendorImport)

    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of VendorImport))
        MyBase.new(collection)
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of VendorImport)
        Return (New MxBusinessObjectDataReader(Of VendorImport)(Me, VendorImport.ReaderPropertyInformation))
    End Function

    Public Function Copy() As VendorImportList
        Dim results As New VendorImportList
        ' Each element goes through the VendorImport constructor that takes an instance, so the
        ' returned list is a new list filled with whatever objects that constructor builds.
        For Each vendor As VendorImport In Me
            results.Add(New VendorImport(vendor))
        Next
        Return results
    End Function

End Class

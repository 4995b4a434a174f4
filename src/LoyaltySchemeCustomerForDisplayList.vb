' Fills a list of LoyaltySchemeCustomerForDisplay from a DataTable, one item per row in table
' order. It also offers a business-object list, a reader wrapper and a per-item copy.
Imports RENVATEC.Utilities

<Serializable()> _
Public Class LoyaltySchemeCustomerForDisplayList
    Inherits List(Of LoyaltySchemeCustomerForDisplay)

#Region "Constructors"
    Public Sub New()
    End Sub
    Public Sub New(table As Data.DataTable)
        ' An empty table leaves the list empty; the table is only read, so it stays usable
        ' afterwards.
        For Each row As Data.DataRow In table.Rows
            Me.Add(New LoyaltySchemeCustomerForDisplay(row))
        Next
    End Sub
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltySchemeCustomerForDisplay)
        Return New MxBusinessObjectDataReader(Of LoyaltySchemeCustomerForDisplay)(Me, LoyaltySchemeCustomerForDisplay.ReaderPropertyInformation)
    End Function

    Public Function Copy() As LoyaltySchemeCustomerForDisplayList
        Dim result As New LoyaltySchemeCustomerForDisplayList
        For Each item As LoyaltySchemeCustomerForDisplay In Me
            ' Each item is rebuilt through the copy constructor, so editing the copy leaves this
            ' list's items unchanged.
            result.Add(New LoyaltySchemeCustomerForDisplay(item))
        Next
        Return result
    End Function
#End Region

End Class

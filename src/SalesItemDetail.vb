' Plain data holder for one sales item's transaction count per interval, alongside last year's
' count.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities.MxConstants

Public Class SalesItemDetail
    Public Property SalesItemCode() As String
    Public Property IntervalStart() As Date
    Public Property ServiceType() As String
    Public Property TransactionCount() As Decimal
    Public Property LastYearCount() As Double
End Class

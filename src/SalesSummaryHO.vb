''' <summary>
''' A day's sales and banking figures of one entity as the head-office list (SalesSummaryHOList)
''' loads them for many entities: the columns of <see cref="SalesSummary" />, read and listed through
''' its loaders and PropertyInformation.
''' </summary>
<Serializable()> _
Public Class SalesSummaryHO
    Inherits SalesSummary

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal row As DataRow)
        MyBase.New(row)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New(reader, closeAfterRead)
    End Sub

End Class

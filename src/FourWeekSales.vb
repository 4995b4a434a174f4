' Five report row types turn a DataRow into an object: each hands the row to the shared
' FourWeekSalesReportBase constructor, then reads its own grouping column through
' DataHelper.TryGetValueFromRow, passing String.Empty as the default for text. The analysis row
' reads three columns, one of them a Decimal amount. Each row type has a matching typed list whose
' constructor copies in an existing list of rows.
Imports Brinofen.Common.Data

Public Class FourWeekSalesByStateReportList : Inherits List(Of FourWeekSalesByStateReport)
    ''' <summary>
    ''' Copies the given items into the new list. The new list is separate from val, but the report
    ''' objects are shared, and passing Nothing makes AddRange throw ArgumentNullException.
    ''' </summary>
    Public Sub New(ByVal val As List(Of FourWeekSalesByStateReport))
        MyBase.AddRange(val)
    End Sub
End Class

Public Class FourWeekSalesByStateReport : Inherits FourWeekSalesReportBase
    Public Property State() As String

    ''' <summary>
    ''' The base constructor runs first and reads its columns from the same row, so a row must suit
    ''' both the base and this grouping column.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        MyBase.New(row)
        Me.State = DataHelper.TryGetValueFromRow(Of String)(row, "State", String.Empty)
    End Sub
End Class

Public Class FourWeekSalesByOwnerReportList : Inherits List(Of FourWeekSalesByOwnerReport)
    Public Sub New(ByVal val As List(Of FourWeekSalesByOwnerReport))
        MyBase.AddRange(val)
    End Sub
End Class

Public Class FourWeekSalesByOwnerReport : Inherits FourWeekSalesReportBase
    Public Property Ownership() As String

    Public Sub New(ByVal row As DataRow)
        MyBase.New(row)
        Me.Ownership = DataHelper.TryGetValueFromRow(Of String)(row, "Ownership", String.Empty)
    End Sub
End Class

Public Class FourWeekSalesByTypeReportList : Inherits List(Of FourWeekSalesByTypeReport)
    Public Sub New(ByVal val As List(Of FourWeekSalesByTypeReport))
        MyBase.AddRange(val)
    End Sub
End Class

Public Class FourWeekSalesByTypeReport : Inherits FourWeekSalesReportBase
    Public Property SiteType() As String

    Public Sub New(ByVal row As DataRow)
        MyBase.New(row)
        Me.SiteType = DataHelper.TryGetValueFromRow(Of String)(row, "SiteType", String.Empty)
    End Sub
End Class

Public Class FourWeekSalesByAreaManagerReportList : Inherits List(Of FourWeekSalesByAreaManagerReport)
    Public Sub New(ByVal val As List(Of FourWeekSalesByAreaManagerReport))
        MyBase.AddRange(val)
    End Sub
End Class

Public Class FourWeekSalesByAreaManagerReport : Inherits FourWeekSalesReportBase
    Public Property AreaManager() As String

    Public Sub New(ByVal row As DataRow)
        MyBase.New(row)
        Me.AreaManager = DataHelper.TryGetValueFromRow(Of String)(row, "AreaManager", String.Empty)
    End Sub
End Class

Public Class FourWeekSalesAnalysisReportList : Inherits List(Of FourWeekSalesAnalysisReport)
    Public Sub New(ByVal val As List(Of FourWeekSalesAnalysisReport))
        MyBase.AddRange(val)
    End Sub
End Class

Public Class FourWeekSalesAnalysisReport : Inherits FourWeekSalesReportBase
    Public Property Ownership() As String
    Public Property [State]() As String
    Public Property NetSalesMonthPeriodForState() As Decimal

    Public Sub New(ByVal row As DataRow)
        MyBase.New(row)
        Me.Ownership = DataHelper.TryGetValueFromRow(Of String)(row, "Ownership", String.Empty)
        Me.State = DataHelper.TryGetValueFromRow(Of String)(row, "State", String.Empty)
        ' Decimal.MinValue is the default here, so a missing amount differs from a real zero;
        ' summing these values without checking for it would badly skew a total.
        Me.NetSalesMonthPeriodForState = DataHelper.TryGetValueFromRow(Of Decimal)(row, "NetSalesMonthPeriodForState", Decimal.MinValue)
    End Sub
End Class

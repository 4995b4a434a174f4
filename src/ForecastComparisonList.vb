' Collects ForecastComparison rows and adds list-level operations. It builds entries from
' projection and sales DataTables, copies actual amounts into projected amounts between lists,
' sums amounts and looks entries up by weekday and time-of-day interval. Lookup keys on the day of
' week plus the HH:mm text of Date, not the full date. The date-based Search can also insert a
' zero entry and then re-sort the list by Date.
Imports System
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> Public Class ForecastComparisonList
    Inherits List(Of ForecastComparison)

    ''' <summary>
    ''' Appends one entry per row of the projection table's default view, so that view's sort and
    ''' filter decide the order and which rows are used. Each date comes from
    ''' IntervalHelper.BuildDate with the row's ProjectionDate and Interval. Entries already in the
    ''' list are not merged with, only added to.
    ''' </summary>
    Public Sub MergeMpcData(ByVal startDate As DateTime, ByVal mpcProjectionTable As DataTable, ByVal mpcSalesTable As DataTable)
        Dim currentDate As DateTime = startDate
        Dim startDayOfWeek As Integer = MxDataUtility.SqlDayOfWeek(startDate)

        For Each projectionView As DataRowView In mpcProjectionTable.DefaultView
            currentDate = IntervalHelper.BuildDate(CDate(projectionView("ProjectionDate")), projectionView("Interval").ToString())
            Dim salesRow As DataRow = Nothing

            If (Not mpcSalesTable Is Nothing) Then
                ' When several sales rows share the same DayOfWeek and Interval, only the first is
                ' used; with no sales table or no match, the actual amount stays 0.
                Dim salesRows As DataRow() = mpcSalesTable.Select(String.Format("DayOfWeek={0} AND Interval='{1}'", projectionView("DayOfWeek").ToString(), projectionView("Interval").ToString()))
                If (salesRows.Length > 0) Then
                    salesRow = salesRows(0)
                End If
            End If

            ' The whole-table row counts become the projected and actual counts, so every entry
            ' added in one call carries the same two counts.
            Me.Add(Me.GetComparisonFromMpc(currentDate, projectionView, salesRow, mpcProjectionTable.Rows.Count, If(mpcSalesTable Is Nothing, 0, mpcSalesTable.Rows.Count)))
        Next
    End Sub
    ''' <summary>
    ''' Throws InvalidOperationException when the counts differ or when a source entry has no
    ''' weekday-and-interval match here. Because the loop updates as it goes, matches found before a
    ''' missing one are already changed when the exception is thrown.
    ''' </summary>
    Public Sub CopySalesToProjections(ByVal copyFrom As ForecastComparisonList)
        If (copyFrom.Count <> Me.Count) Then
            Throw New InvalidOperationException("Must have same number and dates of ForecastComparison objects in both lists.")
        End If

        For Each f As ForecastComparison In copyFrom
            Dim match As ForecastComparison = Me.Search(f.Date, False)

            If (match Is Nothing) Then
                Throw New InvalidOperationException("Must have same number and dates of ForecastComparison objects in both lists.")
            End If

            match.AmountProjected = f.AmountActual
        Next
    End Sub
    ''' <summary>
    ''' Each Decimal amount is converted to Double as it is added.
    ''' </summary>
    Public Function SumAmountActual() As Double
        Dim result As Double = 0

        For Each f As ForecastComparison In Me
            result += f.AmountActual
        Next

        Return result
    End Function
    Public Function SumAmountProjected() As Double
        Dim result As Double = 0

        For Each f As ForecastComparison In Me
            result += f.AmountProjected
        Next

        Return result
    End Function
    ''' <summary>
    ''' Matches on weekday and interval only, so dates a week apart find the same entry. When
    ''' addIfNotFound is True and nothing matches, a zero-valued entry with a Long.MinValue id is
    ''' appended and the whole list is re-sorted by Date.
    ''' </summary>
    Public Function Search(ByVal [date] As DateTime, ByVal addIfNotFound As Boolean) As ForecastComparison
        Dim match As ForecastComparison = Me.Search(MxDataUtility.SqlDayOfWeek([date]), IntervalHelper.GetInterval([date]))

        If (match Is Nothing) AndAlso addIfNotFound Then
            match = New ForecastComparison(Long.MinValue, [date], 0, 0D, 0D, 0D, 0D, 0, 0, 0, 0, 0D, 0D, 0D, 0D, False)
            Me.Add(match)
            Me.Sort(AddressOf Me.CompareByDate)
        End If

        Return match
    End Function
    ''' <summary>
    ''' Linear scan that returns the first entry whose DayOfWeek equals dayOfWeek and whose Date
    ''' formats with 24-hour HH:mm to interval, such as 14:30; the ':' in that format is the current
    ''' culture's time separator.
    ''' </summary>
    Public Function Search(ByVal dayOfWeek As Integer, ByVal [interval] As String) As ForecastComparison
        Dim f As ForecastComparison

        For Each f In Me
            If (f.DayOfWeek = dayOfWeek) Then
                If (f.Date.ToString("HH:mm") = [interval]) Then
                    Return f
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' The sales row's AvgQty becomes AmountActual and the projection row's AvgQty becomes
    ''' AmountProjected, each 0 when absent; salesCount goes to CountActual and projectionCount to
    ''' CountProjected.
    ''' </summary>
    Private Function GetComparisonFromMpc(ByVal currentDate As DateTime, ByVal projectionRow As DataRowView, ByVal salesRow As DataRow, ByVal projectionCount As Integer, ByVal salesCount As Integer) As ForecastComparison
        Dim salesAmount As Decimal = 0

        If (Not salesRow Is Nothing) Then
            salesAmount = MxDataUtility.TryGetValueFromRow(Of Decimal)(salesRow, "AvgQty", 0D)
        End If

        Return New ForecastComparison(Long.MinValue, currentDate, 0, salesAmount, MxDataUtility.TryGetValueFromRow(Of Decimal)(projectionRow.Row, "AvgQty", 0D), 0, 0, salesCount, projectionCount, 0, 0, 0D, 0D, 0D, 0D, False)
    End Function
    Private Function CompareByDate(ByVal x As ForecastComparison, ByVal y As ForecastComparison) As Integer
        Return x.Date.CompareTo(y.Date)
    End Function

#Region " Constructor "

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Passes False so each entry leaves the reader open for the next Read, then closes the reader
    ''' once all rows are consumed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        While (reader.Read())
            Me.Add(New ForecastComparison(reader, False))
        End While

        If (Not reader.IsClosed) Then
            reader.Close()
        End If
    End Sub

#End Region

#Region " Conversion "

    ''' <summary>
    ''' Returns a new list holding the same object references, typed as the base class.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

#End Region

End Class

' Orders Period objects by fiscal year first and then by period number within the same year, for
' any caller that accepts an IComparer(Of Period), such as a sort.
Imports System.Collections
Imports System.Collections.Generic

Public Class PeriodComparer
    Implements IComparer(Of Period)

    Public Function Compare(ByVal x As Brinofen.BusinessObjects.Period, ByVal y As Brinofen.BusinessObjects.Period) As Integer Implements IComparer(Of Brinofen.BusinessObjects.Period).Compare
        If x.sFiscalYear > y.sFiscalYear Then
            Return 1
        ElseIf x.sFiscalYear < y.sFiscalYear Then
            Return -1
        ElseIf x.sFiscalYear = y.sFiscalYear Then
            ' Equal years fall through to this check; for example, periods 3 and 7 in the same
            ' year return -1.
            If x.PeriodNo > y.PeriodNo Then
                Return 1
            ElseIf x.PeriodNo < y.PeriodNo Then
                Return -1
            Else
                Return 0
            End If
        End If
    End Function

End Class

''' <summary>
''' The lines of a cash count, one a denomination once merged through AddByDenomination.
''' </summary>
<Serializable()> _
Public Class CashCountDetailList
    Inherits List(Of CashCountDetail)

    ''' <summary>
    ''' Adds each of the given lines to the line of the same denomination (quantity and amount), or,
    ''' where this list has none, adds a copy of it as a new line.
    ''' </summary>
    Public Sub AddByDenomination(ByVal details As CashCountDetailList)
        For Each detail As CashCountDetail In details
            Dim code As String = detail.DenominationCode
            Dim line As CashCountDetail = Find(Function(d) d.DenominationCode = code)
            If line Is Nothing Then
                Add(New CashCountDetail(detail))
            Else
                line.Quantity += detail.Quantity
                line.Amount += detail.Amount
            End If
        Next
    End Sub

End Class

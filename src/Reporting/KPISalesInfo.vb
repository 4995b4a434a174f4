' Holds one entity's sales figures as nullable values: actual, last-year actual, projected and
' target amounts, plus matching transaction counts. Derived properties give the amount per
' transaction for the actual and projected figures. TicketVariance compares the two as a
' percentage of the projected figure. Each derived value is Nothing whenever an input it needs is
' Nothing.
Imports RENVATEC.Utilities

Namespace Reporting
    Public Class KPISalesInfo
        Private _entityId As Long
        Private _actual As System.Nullable(Of Double)
        Private _lastyearactual As System.Nullable(Of Double)
        Private _projected As System.Nullable(Of Double)
        Private _target As System.Nullable(Of Double)
        ''' <summary>
        ''' In the derived properties below, TransactionCount is the divisor for Actual and
        ''' TransactionCountProjected is the divisor for Projected.
        ''' </summary>
        Private _transactionCount As System.Nullable(Of Long)
        Private _transactionCountLastYearActual As System.Nullable(Of Long)
        Private _transactionCountProjected As System.Nullable(Of Long)
        Public Sub New()

        End Sub
        Public Property TransactionCountLastYearActual() As System.Nullable(Of Long)
            Get
                Return _transactionCountLastYearActual
            End Get
            Set(ByVal value As System.Nullable(Of Long))
                _transactionCountLastYearActual = value
            End Set
        End Property
        Public Property TransactionCount() As System.Nullable(Of Long)
            Get
                Return _transactionCount
            End Get
            Set(ByVal value As System.Nullable(Of Long))
                _transactionCount = value
            End Set
        End Property


        Public Property TransactionCountProjected() As System.Nullable(Of Long)
            Get
                Return _transactionCountProjected
            End Get
            Set(ByVal value As System.Nullable(Of Long))
                _transactionCountProjected = value
            End Set
        End Property

        Public Property Target() As System.Nullable(Of Double)
            Get
                Return _target
            End Get
            Set(ByVal value As System.Nullable(Of Double))
                _target = value
            End Set
        End Property
        Public Property Projected() As System.Nullable(Of Double)
            Get
                Return _projected
            End Get
            Set(ByVal value As System.Nullable(Of Double))
                _projected = value
            End Set
        End Property
        Public Property EntityId() As Long
            Get
                Return _entityId
            End Get
            Set(ByVal value As Long)
                _entityId = value
            End Set
        End Property

        Public Property Actual() As System.Nullable(Of Double)
            Get
                Return _actual
            End Get
            Set(ByVal value As System.Nullable(Of Double))
                _actual = value
            End Set
        End Property

        Public Property LastYearActual() As System.Nullable(Of Double)
            Get
                Return _lastyearactual
            End Get
            Set(ByVal value As System.Nullable(Of Double))
                _lastyearactual = value
            End Set
        End Property

        ''' <summary>
        ''' Takes the absolute difference as a percentage of the projected ticket: projected 12.5
        ''' and actual 10 give |12.5-10|/12.5*100 = 20. Actual running above or below projection
        ''' gives the same result. The value is Nothing when either ticket is Nothing.
        ''' </summary>
        Public ReadOnly Property TicketVariance() As System.Nullable(Of Double)
            Get
                Dim var As System.Nullable(Of Double) = Nothing

                If (Me.ProjectedTicket.HasValue) Then

                    If (Me.ActualTicket.HasValue) Then

                        var = System.Math.Abs(Me.ProjectedTicket.Value - ActualTicket.Value) / (Me.ProjectedTicket.Value) * 100
                    End If
                End If

                Return (var)
            End Get
        End Property

        ''' <summary>
        ''' Divides the projected amount by the projected count after converting the Long count to
        ''' Double, so 5000 over 400 gives 12.5. A zero count yields infinity or NaN rather than an
        ''' exception.
        ''' </summary>
        Public ReadOnly Property ProjectedTicket() As System.Nullable(Of Double)
            Get
                Dim friendly As System.Nullable(Of Double) = Nothing

                If (TransactionCountProjected.HasValue) Then
                    If (Projected.HasValue) Then
                        friendly = Projected.Value / TransactionCountProjected.Value
                    End If
                End If

                Return (friendly)
            End Get
        End Property
        ''' <summary>
        ''' Unlike ProjectedTicket, this also returns Nothing when Actual is zero or negative, which
        ''' makes TicketVariance Nothing as well; 3000 over 240 transactions gives 12.5.
        ''' </summary>
        Public ReadOnly Property ActualTicket() As System.Nullable(Of Double)
            Get
                Dim friendly As System.Nullable(Of Double) = Nothing
                If (TransactionCount.HasValue) Then
                    If (Actual.HasValue) Then
                        If (Actual.Value > 0) Then
                            friendly = Actual.Value / TransactionCount.Value
                        End If
                    End If
                End If

                Return (friendly)
            End Get
        End Property

    End Class
End Namespace

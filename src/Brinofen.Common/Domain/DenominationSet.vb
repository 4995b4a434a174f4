Namespace Global.Brinofen.Common.Domain

    ''' <summary>
    ''' The notes and coins of a currency: each one in Denominations, and a flag for each standard value it holds
    ''' (Maj for major units, Min for minor ones, MajHalf and MajQuarter for the fractions).
    ''' </summary>
    <Serializable()> _
    Public Class DenominationSet

        Private ReadOnly _denominations As New List(Of Global.Brinofen.BusinessObjects.Denomination)

        Public ReadOnly Property Denominations() As List(Of Global.Brinofen.BusinessObjects.Denomination)
            Get
                Return _denominations
            End Get
        End Property

        Public Property Maj1() As Boolean
        Public Property Maj2() As Boolean
        Public Property Maj5() As Boolean
        Public Property Maj10() As Boolean
        Public Property Maj20() As Boolean
        Public Property Maj50() As Boolean
        Public Property Maj100() As Boolean
        Public Property Maj200() As Boolean
        Public Property Maj500() As Boolean
        Public Property Maj2000() As Boolean
        Public Property Maj5000() As Boolean
        Public Property Maj10000() As Boolean
        Public Property Maj20000() As Boolean
        Public Property Maj50000() As Boolean
        Public Property Maj100000() As Boolean
        Public Property Maj200000() As Boolean
        Public Property Maj500000() As Boolean
        Public Property MajHalf() As Boolean
        Public Property MajQuarter() As Boolean
        Public Property Min1() As Boolean
        Public Property Min2() As Boolean
        Public Property Min5() As Boolean
        Public Property Min10() As Boolean
        Public Property Min20() As Boolean
        Public Property Min25() As Boolean
        Public Property Min50() As Boolean

    End Class

End Namespace

Imports System
Namespace BaseSystem.Rules

    ''' <summary>
    ''' Event data for a rule threshold: the threshold, the rule and the current value measured
    ''' against it.
    ''' </summary>
    Public Class ThresholdEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Backing field for the Rule property; whatever is assigned is stored as is, with no
        ''' validation.
        ''' </summary>
        Private _rule As Rule
        ''' <summary>
        ''' Backing field for CurrentValue; it stays 0 until the setter runs, so an unset value
        ''' looks the same as a measured zero.
        ''' </summary>
        Private _currentValue As Double

#Region "Properties"

        Private _threshold As Threshold
        Public Property Threshold() As Threshold
            Get
                Return _threshold
            End Get
            Set(ByVal value As Threshold)
                _threshold = value
            End Set
        End Property

        ''' <summary>
        ''' The setter stores any Double, including NaN or infinity, and never compares it with the
        ''' threshold.
        ''' </summary>
        Public Property CurrentValue() As Double
            Get
                Return _currentValue
            End Get
            Set(ByVal value As Double)
                _currentValue = value
            End Set
        End Property

        Public Property Rule() As Rule
            Get
                Return _rule
            End Get
            Set(ByVal value As Rule)
                _rule = value
            End Set
        End Property

#End Region

    End Class

End Namespace

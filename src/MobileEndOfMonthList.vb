#Region "Namespace imports"

#End Region


''' <summary>
''' Represents a collection of <see cref="MobileEndOfMonth" /> instances.
''' </summary>
''' <remarks>
''' You may define additional functionality in this class.
''' </remarks>
Partial Public Class MobileEndOfMonthList
    Inherits List(Of MobileEndOfMonth)

End Class

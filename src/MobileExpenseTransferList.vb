#Region "Namespace imports"

#End Region


''' <summary>
''' Represents a collection of <see cref="MobileExpenseTransfer" /> instances.
''' </summary>
''' <remarks>
''' You may define additional functionality in this class.
''' </remarks>
Partial Public Class MobileExpenseTransferList
    Inherits List(Of MobileExpenseTransfer)

End Class

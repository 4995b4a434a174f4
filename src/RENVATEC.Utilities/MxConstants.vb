Namespace Global.RENVATEC.Utilities

    ''' <summary>
    ''' The values that stand for "not set" in the business objects' fields and in the database.
    ''' </summary>
    Public Class MxConstants
        Public Const DATETIME_NULL As DateTime = #1/1/0001#
        Public Const DATE_NULL As DateTime = DATETIME_NULL
        Public Const STRING_NULL As String = Nothing
        Public Const INT_NULL As Integer = Integer.MinValue
        Public Const LONG_NULL As Long = Long.MinValue
        Public Const SHORT_NULL As Short = Short.MinValue
        Public Const DECIMAL_NULL As Decimal = Decimal.MinValue
        Public Const DOUBLE_NULL As Double = Double.MinValue
        ''' <summary>The earliest date that SQL Server's datetime holds.</summary>
        Public Const SQL_MINDATETIME As DateTime = #1/1/1753#
    End Class

End Namespace

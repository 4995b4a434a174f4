' Pairs a quantity with a minute label, held as two public fields.
Namespace Production
Public Class MpcMinuteQuantity
    Public Quantity As Double
    Public Minute As String
End Class
End Namespace

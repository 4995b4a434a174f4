Imports System.Text
''' <summary>
''' Provides the event types for the Pelmelin item tracker.
''' </summary>
Public Class PelmelinItemTrackerType

    ''' <summary>
    ''' Denotes a waste event.
    ''' </summary>
    Public Const Waste As String = "Waste"
    ''' <summary>
    ''' Denotes an on hand event.
    ''' </summary>
    Public Const OnHand As String = "OnHand"
    ''' <summary>
    ''' Denotes a backorder event
    ''' </summary>
    Public Const BackOrder As String = "BackOrder"
    ''' <summary>
    ''' Denotes a sold event.
    ''' </summary>
    Public Const Sold As String = "Sold"

End Class

''' <summary>
''' Sorts denominations
''' </summary>
Public Class DenominationComparer
    Implements IComparer(Of Denomination), IComparer
    ''' <summary>
    ''' Compares the denomination objects and returns SAP sort order.
    ''' </summary>
    ''' <param name="x">The first denomination.</param>
    ''' <param name="y">The second denomination.</param>
    ''' <returns>The integer value of the first denomination less the second denomination.</returns>
    Public Function Compare(ByVal x As Denomination, ByVal y As Denomination) As Integer Implements System.Collections.Generic.IComparer(Of Denomination).Compare
        If x Is Nothing And y Is Nothing Then
            Return 0
        ElseIf x Is Nothing And y IsNot Nothing Then
            ' Nothing sorts before any denomination.
            Return -1
        ElseIf x IsNot Nothing And y Is Nothing Then
            Return 1
        Else
            ' Both values are non-negative, so the subtraction below cannot overflow.
            Dim first As Integer = ConvertToVal(x.Code)
            Dim second As Integer = ConvertToVal(y.Code)
            Return first - second
        End If
    End Function
    ''' <summary>
    ''' Converts a denomination code to its sort value.
    ''' </summary>
    ''' <param name="denomCode">The denomination code.</param>
    ''' <returns>The sort value of the denomination.</returns>
    Private Function ConvertToVal(ByVal denomCode As String) As Integer
        Dim strValue As New StringBuilder
        ' Example: "Maj5" becomes "2005" and "Min25" becomes "125", so in ascending order every
        ' minor code with up to two digits sorts before every major code.
        If denomCode.Contains("Maj") Then
            strValue.Append("200")
        ElseIf denomCode.Contains("Min") Then
            strValue.Append("1")
        End If
        ' This drops the first three characters whatever they are. A code shorter than three
        ' characters throws, and a non-numeric remainder makes Integer.Parse throw.
        strValue.Append(denomCode.Substring(3, denomCode.Length - 3))

        Return Integer.Parse(strValue.ToString)
    End Function

    ''' <summary>
    ''' Compares the denomination objects and returns SAP sort order.
    ''' </summary>
    ''' <param name="x">The first denomination.</param>
    ''' <param name="y">The second denomination.</param>
    ''' <returns>The integer value of the first denomination less the second denomination.</returns>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        ' A Nothing argument reaches the null handling, but any non-Denomination object throws
        ' InvalidCastException.
        Return Compare(DirectCast(x, Denomination), DirectCast(y, Denomination))
    End Function
End Class

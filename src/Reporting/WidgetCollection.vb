' Collection of IWidget instances with a lookup by id that checks each item in order and returns
' the first match, or Nothing when none matches.
Namespace Reporting
Public Class WidgetCollection
    Inherits ObjectModel.Collection(Of IWidget)

    Public Sub New()
    End Sub

    Public Function FindById(ByVal widgetId As Integer) As IWidget
        For Each widget As IWidget In Items
            If widget.WidgetId = widgetId Then
                Return widget
            End If
        Next
        Return Nothing
    End Function
End Class
End Namespace

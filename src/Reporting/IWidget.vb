Namespace Reporting

    ''' <summary>
    ''' DashboardId ties each widget to the dashboard that holds it.
    ''' </summary>
    Public Interface IWidget

        Property WidgetId() As Integer

        Property DashboardId() As Integer

        Property Name() As String

        ''' <summary>
        ''' Typed as Object, so readers must cast it to the type this widget uses.
        ''' </summary>
        Property DisplayData() As Object

        Property Config() As WidgetConfig

        Property Layout() As WidgetLayout

        Property WidgetTemplateId As Integer

        ''' <summary>
        ''' Reference to the widget control so that the putWidget method does not mistakenly deletes the control.
        ''' </summary>
        Property UIComponent As Object

        Sub InitialiseFrom(ByVal widget As IWidget)
    End Interface

End Namespace

' Holds where a widget sits on a dashboard: its container and parent zone ids, its size and the
' path to its UI control. The class is marked Serializable. Control paths that contain the old
' widget folder are rewritten to the new folder both when the path is set and when it is read.
' Because of the rewrite on read, a value that reaches the field without passing through the
' setter still comes out in the new form.
Namespace Reporting
<Serializable()> Public Class WidgetLayout

    Private Const OldWidgetsPath As String = "/Dashboard/Widgets/"
    Private Const NewWidgetsPath As String = "/Areas/Reporting/Controls/"

    Public Property ContainerId() As String
        Get
            Return _containerId
        End Get
        Set(ByVal value As String)
            _containerId = value
        End Set
    End Property
    Private _containerId As String

    Public Property ParentZoneId() As String
        Get
            Return _parentZoneId
        End Get
        Set(ByVal value As String)
            _parentZoneId = value
        End Set
    End Property
    Private _parentZoneId As String

    Private _closed As Boolean

    Public Property UIControlPath() As String
        Get
            Return CheckPathCompatibility(_uiControlPath)
        End Get
        Set(ByVal value As String)
            _uiControlPath = CheckPathCompatibility(value)
        End Set
    End Property
    Private _uiControlPath As String

    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal value As Integer)
            _width = value
        End Set
    End Property
    Private _width As Integer


    Public Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal value As Integer)
            _height = value
        End Set
    End Property

    Private _height As Integer

    ''' <summary>
    ''' Replaces every occurrence of the old folder, e.g. "/Dashboard/Widgets/Chart.ascx" becomes
    ''' "/Areas/Reporting/Controls/Chart.ascx", and Nothing or other paths pass through unchanged.
    ''' </summary>
    Private Function CheckPathCompatibility(ByVal widgetPath As String) As String
        If widgetPath IsNot Nothing AndAlso widgetPath.Contains(OldWidgetsPath) Then Return widgetPath.Replace(OldWidgetsPath, NewWidgetsPath) _
        Else Return widgetPath
    End Function

End Class
End Namespace

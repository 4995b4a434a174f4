' Holds one dashboard widget: its ids, its name, a WidgetConfig and a WidgetLayout, plus display
' data and a UI component that are only set in memory. A widget is built from explicit layout
' values, from a data reader row or by copying another IWidget through InitialiseFrom. From a row,
' the scalar columns are read first, and then the ConfigurationData and LayoutData byte arrays are
' turned back into objects through SerializationHelper. A row without either byte array throws.
' CheckForTruncation compares a given layout byte array against the size of the current layout
' once serialised.
Imports Brinofen.Common.Serialization

Namespace Reporting
Public Class Widget
    Implements IWidget

    ''' <summary>
    ''' Each of these takes the widget id as {0}; ErrTruncate takes the part name as {0} and the id
    ''' as {1}.
    ''' </summary>
    Private Const ErrNoLayout As String = "Could not load layout for Widget with id {0}."
    Private Const ErrNoConfig As String = "Could not load configuration for Widget with id {0}."
    Private Const ErrTruncate As String = "Widget {0} for widget id {1} is larger then its allacated space in the database. Either decrease {0} size or increase column size."

    Public Const AllowMultiWidgetInDashboard As String = "AllowMultiWidgetInDashboard"

    Private _name As String
    Private _dashboardId As Integer

    ''' <summary>
    ''' Integer.MinValue marks a widget without a stored id; InitFromReader uses the same value when
    ''' the Id column is absent.
    ''' </summary>
    Private _widgetId As Integer = Integer.MinValue
    Public Property WidgetId() As Integer Implements IWidget.WidgetId
        Get
            Return _widgetId
        End Get
        Set(ByVal value As Integer)
            _widgetId = value
        End Set
    End Property
    Private _widgetTemplateId As Integer

    Private _displayData As Object

    ''' <summary>
    ''' Both start as empty instances, so a widget built with the parameter constructor can have its
    ''' layout filled straight away.
    ''' </summary>
    Private _config As New WidgetConfig()
    Private _layout As New WidgetLayout()

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Only the template id, name and layout are set here, so WidgetId stays Integer.MinValue and
    ''' DashboardId stays 0.
    ''' </summary>
    Public Sub New(ByVal widgetTemplateId As Integer, ByVal containerId As String, ByVal name As String, ByVal parentZoneId As String, ByVal uiControlPath As String, ByVal height As Integer, ByVal width As Integer)
        Me.WidgetTemplateId = widgetTemplateId
        Me.Name = name
        Me.Layout.ParentZoneId = parentZoneId
        ' The UIControlPath setter rewrites old widget folder paths as it stores them.
        Me.Layout.UIControlPath = uiControlPath
        Me.Layout.Height = height
        Me.Layout.Width = width
        Me.Layout.ContainerId = containerId
    End Sub

    Public Sub New(ByVal schema As System.Data.DataTable, ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        InitFromReader(schema, reader, closeAfterRead)
    End Sub

    ''' <summary>
    ''' Takes the schema from the reader itself, for callers that do not already hold one.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Dim schema As DataTable = reader.GetSchemaTable
        InitFromReader(schema, reader, closeAfterRead)
    End Sub

    Private Sub InitFromReader(ByVal schema As DataTable, ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Scalar columns are looked up against the schema, and missing ones fall back to
        ' Integer.MinValue or Nothing instead of failing.
        Me._widgetId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(schema, reader, "Id", Integer.MinValue)
        Me._dashboardId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(schema, reader, "DashboardId", Integer.MinValue)
        Me._widgetTemplateId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(schema, reader, "WidgetTemplateId", Integer.MinValue)
        Me._name = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(schema, reader, "Name", Nothing)

        ' The byte columns use the lookup without a schema and default to Nothing, which the
        ' checks below turn into exceptions.
        Dim configData As Byte() = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Byte())(reader, "ConfigurationData", Nothing)
        Dim layoutData As Byte() = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Byte())(reader, "LayoutData", Nothing)

        ' Closes before the checks below so that the reader is still closed when a missing blob
        ' throws, and only after every column has been read.
        If closeAfterRead Then reader.Close()

        ' Config is checked first, so a row missing both blobs reports the configuration error.
        If configData Is Nothing Then
            Throw New Exception(String.Format(ErrNoConfig, _widgetId))
        End If

        If layoutData Is Nothing Then
            Throw New Exception(String.Format(ErrNoLayout, _widgetId))
        End If

        ' Config and Layout become whatever TryDeserialise returns, with Nothing passed as its
        ' fallback value.
        Config = SerializationHelper.TryDeserialise(Of WidgetConfig)(configData, Nothing)
        Layout = SerializationHelper.TryDeserialise(Of WidgetLayout)(layoutData, Nothing)
    End Sub

    ''' <summary>
    ''' Only the layout is compared: if checkLayout is 120 bytes and the current Layout serialises
    ''' to 100 bytes, the ErrTruncate message is thrown with "layout" as the part name.
    ''' </summary>
    Public Sub CheckForTruncation(ByVal checkConfig As Byte(), ByVal checkLayout As Byte())
        If checkLayout.Length > SerializationHelper.Serialise(Layout).Length Then
            Throw New Exception(String.Format(ErrTruncate, "layout", WidgetId))
        End If
    End Sub

    Private Property TestId() As Integer
        Get
            Return _testId
        End Get
        Set(ByVal value As Integer)
            _testId = value
        End Set
    End Property
    Private _testId As Integer

    Public Property Layout() As WidgetLayout Implements IWidget.Layout
        Get
            Return _layout
        End Get
        Set(ByVal value As WidgetLayout)
            _layout = value
        End Set
    End Property

    Private _uiComponent As Object
    Public Property UIComponent() As Object Implements IWidget.UIComponent
        Get
            Return _uiComponent
        End Get
        Set(ByVal value As Object)
            _uiComponent = value
        End Set
    End Property

    Protected Sub ConfigChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Public Property Config() As WidgetConfig Implements IWidget.Config
        Get
            Return _config
        End Get
        Set(ByVal value As WidgetConfig)
            _config = value
        End Set
    End Property

    Public Property DashboardId() As Integer Implements IWidget.DashboardId
        Get
            Return _dashboardId
        End Get
        Set(ByVal value As Integer)
            _dashboardId = value
        End Set
    End Property

    Public Property DisplayData() As Object Implements IWidget.DisplayData
        Get
            Return _displayData
        End Get
        Set(ByVal value As Object)
            _displayData = value
        End Set
    End Property

    ''' <summary>
    ''' Config, Layout and DisplayData are taken by reference, so later changes to those objects
    ''' show through both widgets.
    ''' </summary>
    Public Sub InitialiseFrom(ByVal widget As IWidget) Implements IWidget.InitialiseFrom
        Config = widget.Config
        DashboardId = widget.DashboardId
        DisplayData = widget.DisplayData
        Layout = widget.Layout
        Name = widget.Name
        WidgetId = widget.WidgetId
        WidgetTemplateId = widget.WidgetTemplateId
    End Sub

    Public Property Name() As String Implements IWidget.Name
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

	Public Property WidgetTemplateId() As Integer Implements IWidget.WidgetTemplateId
		Get
			Return _widgetTemplateId
		End Get
		Set(ByVal value As Integer)
			_widgetTemplateId = value
		End Set
	End Property
End Class
End Namespace

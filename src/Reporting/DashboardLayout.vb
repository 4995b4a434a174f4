Namespace Reporting
    ''' <summary>
    ''' Represents a complete serialisable persistable layout.
    ''' </summary>
    <Serializable()> _
    Public Class DashboardLayout

        ''' <summary>
        ''' Nothing until assigned; only Dashboard's parameterless constructor sets "0". For
        ''' example, "A6,B6;C12" is two rows: zones A and B at six columns each, then C at twelve.
        ''' </summary>
        Private _zoneTemplate As String

        ''' <summary>
        ''' Represents the zone/display layout of this dashboard.
        ''' </summary>
        ''' <value>
        ''' A zone layout consists of individual rows (each denoted by a semicolon), with each row containing zone segments (comma separated) specifying the drop zones and their respective width (specified as column span, given by a number after the zone key. e.g. A2.
        ''' Zones are typically grouped in a row for responsive grid systems so specifying a widths whose total column size adds up to whatever the grid system has (e.g. 12) best allows widgets to be out into the zones.
        ''' Rows can be removed by leaving the definition blank for that row (e.g. "A2,B1,;"), though the row itself should not be removed as this will effectively change the rendered output and may cause invalid (missing) zones for previously rendered layouts.
        ''' </value>
        ''' <returns>A string containing a zone layout.</returns>
        Public Property ZoneTemplate() As String
            Get
                Return _zoneTemplate
            End Get
            Set(ByVal value As String)
                _zoneTemplate = value
            End Set
        End Property

        ''' <summary>
        ''' Dashboard saves this whole object as bytes in State, so changing its fields can affect
        ''' layouts saved earlier.
        ''' </summary>
        Private _display As DashboardDisplay
        ''' <summary>
        ''' Archived. Use ZoneTemplate.
        ''' </summary>
        Public Property Display() As DashboardDisplay
            Get
                Return _display
            End Get
            Set(ByVal value As DashboardDisplay)
                _display = value
            End Set
        End Property

    End Class
End Namespace

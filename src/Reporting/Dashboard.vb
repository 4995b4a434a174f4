' Holds one dashboard's Id, description, default flag, layout, the entities it shows and its
' widgets. It can be built empty, from explicit values, or from the current row of a data reader.
' The reader constructor looks up each column against one shared schema table with a fallback
' value, and passes the State column's bytes to a deserialiser with a fresh layout as the
' fallback. EntitiesList is a flat view of entity IDs over the entity collection and rebuilds that
' collection when assigned. DashboardCollection keys dashboards by integer.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Serialization

Namespace Reporting

    <Serializable()> Public Class Dashboard
        ''' <summary>
        ''' Integer.MinValue marks an Id not yet assigned; the reader constructor falls back to the
        ''' same value.
        ''' </summary>
        Private _id As Integer = Integer.MinValue
        Private _description As String
        Private _entities As New DashboardEntityCollection
        ''' <summary>
        ''' Gets or sets the entities which should be displayed in this dashboard.
        ''' </summary>
        Public ReadOnly Property Entities() As DashboardEntityCollection
            Get
                Return _entities
            End Get
        End Property

        Private _widgets As New WidgetCollection
        Public ReadOnly Property Widgets() As WidgetCollection
            Get
                Return _widgets
            End Get
        End Property
        Private _isDefault As Boolean

        Private _state As DashboardLayout = New DashboardLayout
        Public Property Layout() As DashboardLayout
            Get
                Return _state
            End Get
            Set(ByVal value As DashboardLayout)
                _state = value
            End Set
        End Property

        Public Sub New()
            ' Only the parameterless constructor sets a zone template, because the other
            ' constructors replace the field-initialised layout.
            Me.Layout.ZoneTemplate = "0"
        End Sub

        Public Sub New(ByVal description As String, ByVal isDefault As Boolean, ByVal state As DashboardLayout)
            _description = description
            _isDefault = isDefault
            ' The state is stored as given, so passing Nothing leaves Layout as Nothing.
            _state = state
        End Sub

        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            ' The schema table is fetched once and shared by every column lookup below.
            Dim schemaTable As DataTable = reader.GetSchemaTable()
            _id = MxDataUtility.TryGetValueFromReader(Of Integer)(schemaTable, reader, "Id", Integer.MinValue)
            _description = MxDataUtility.TryGetValueFromReader(Of String)(schemaTable, reader, "Description", Nothing)
            _isDefault = MxDataUtility.TryGetValueFromReader(Of Boolean)(schemaTable, reader, "IsDefault", False)
            _state = SerializationHelper.TryDeserialise(MxDataUtility.TryGetValueFromReader(Of Byte())(schemaTable, reader, "State", Nothing), New DashboardLayout)

            ' Only the current row is read, so the caller must call Read first; pass False to keep
            ' the reader open for later rows.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        Public Property DashboardId() As Integer
            Get
                Return _id
            End Get
            Set(ByVal value As Integer)
                _id = value
            End Set
        End Property


        ''' <summary>
        ''' Get / Set the dashboard description.
        ''' </summary>
        Public Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                _description = value
            End Set
        End Property


        Public Property EntitiesList As List(Of Long)
            Get
                ' A new list is built on each call, so changing the returned list does not change
                ' Entities.
                Dim entityIds As New List(Of Long)
                For Each de As DashboardEntity In Me.Entities
                    entityIds.Add(de.EntityID)
                Next
                Return entityIds
            End Get
            Set(ByVal value As List(Of Long))
                ' Each new entity takes DashboardId as it stands at assignment, so set DashboardId
                ' before assigning this list.
                Me._entities.Clear()
                For Each item In value
                    Me._entities.Add(New DashboardEntity(DashboardId, item, MxConstants.DATETIME_NULL))
                Next
            End Set
        End Property

        ''' <summary>
        ''' Returns the first widget whose Name equals name, or Nothing after a full scan with no
        ''' match.
        ''' </summary>
        Public Function FindWidgetByName(ByVal name As String) As IWidget
            For Each widget In Me.Widgets
                If widget.Name = name Then
                    Return widget
                End If
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' A dictionary of dashboards keyed by integer, built on the project's thread-safe dictionary
    ''' base.
    ''' </summary>
    <CLSCompliantAttribute(False)> _
    Public Class DashboardCollection
        Inherits Common.ThreadSafeDictionary(Of Integer, Dashboard)

    End Class

End Namespace

Imports RENVATEC.Utilities

Namespace Reporting

    ''' <summary>
    ''' Represents a sortable keyed collection of <see cref="DashboardMessage">DashboardMessage</see> objects.
    ''' </summary>
    <Serializable()> _
    Public Class DashboardMessageCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, DashboardMessage)

        ''' <summary>
        ''' Returns a new collection containing only <see cref="DashboardMessage">DashboardMessage</see> objects of the specified visibility targeted towards the specified entity.
        ''' </summary>
        ''' <param name="entityId">The entity ID.</param>
        ''' <param name="visibility">The type of visibility required.</param>
        Public Function FindByEntityAndVisibility(ByVal entityId As Long, ByVal visibility As MessageVisibility) As DashboardMessageCollection
            Dim collection As New DashboardMessageCollection
            For Each msg As DashboardMessage In Me.Items
                ' Every message must have a TargetEntities list. And, unlike AndAlso, evaluates
                ' all three conditions, so a message with Nothing TargetEntities throws here
                ' instead of being skipped.
                If (msg.TargetEntities.Contains(entityId) And msg.Visibility = visibility And msg.IsExpired = False) Then collection.Add(msg)
            Next

            Return collection
        End Function

        ''' <summary>
        ''' Returns a new collection containing only <see cref="DashboardMessage">DashboardMessage</see> objects of the specified visibility targeted towards the specified entities.
        ''' </summary>
        ''' <param name="entityIds">The entity IDs.</param>
        ''' <param name="visibility">The type of visibility required.</param>
        Public Function FindByEntityAndVisibility(ByVal entityIds As List(Of Long), ByVal visibility As MessageVisibility) As DashboardMessageCollection
            Dim collection As New DashboardMessageCollection

            ' A message aimed at several of these entities is kept once, because AddRange skips
            ' keys already present. Results follow the order of entityIds.
            For Each entityId In entityIds
                collection.AddRange(FindByEntityAndVisibility(entityId, visibility))
            Next

            Return collection
        End Function

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides Function GetKeyForItem(ByVal item As DashboardMessage) As String
            Return item.Key
        End Function

        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            MyBase.New()
            Try
                Do While reader.Read
                    ' False keeps the shared reader open for the next row. Each row becomes one
                    ' message keyed by its Id, and a repeated Id throws on Add.
                    Me.Add(New DashboardMessage(reader, False))
                Loop
            Finally
                ' The reader is closed once, after all rows, and only if the caller asked for it.
                If Not reader.IsClosed AndAlso closeAfterRead Then
                    reader.Close()
                End If
            End Try
        End Sub

        Public Function CreateReader() As MxBusinessObjectDataReader(Of DashboardMessage)
            Return New MxBusinessObjectDataReader(Of DashboardMessage)(Me, DashboardMessage.ReaderPropertyInformation)
        End Function

        Public Sub AddRange(ByVal rangeToAdd As Global.System.Collections.Generic.IList(Of DashboardMessage))
            For Each obj As DashboardMessage In rangeToAdd
                If Not Contains(obj.Key) Then Add(obj)
            Next
        End Sub

        ''' <summary>
        ''' Sets value to defaultValue when the key is absent. There is no Boolean result, so
        ''' callers must inspect value instead.
        ''' </summary>
        Public Sub TryGetValue(ByVal key As String, ByRef value As DashboardMessage, Optional ByVal defaultValue As DashboardMessage = Nothing)

            If Contains(key) Then value = Item(key) Else value = defaultValue

        End Sub

    End Class
End Namespace

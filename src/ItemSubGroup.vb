''' <summary>
''' An inventory item's sub-group: the record that CustomIDMappedItemSubGroup holds (ItemSubGroupID,
''' ItemSubGroup, Description, GroupID), under the name Item and ItemSubGroupList give it.
''' </summary>
<Serializable()> _
Public Class ItemSubGroup
    Inherits CustomIDMappedItemSubGroup

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New(reader, closeAfterRead)
    End Sub

End Class

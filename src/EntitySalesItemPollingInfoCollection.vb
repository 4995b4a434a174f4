''' <summary>
''' Keyed by Key, so the collection holds at most one row for each EntityId and SalesItemId pair.
''' </summary>
<Serializable()> _
Public Class EntitySalesItemPollingInfoCollection
    Inherits System.Collections.ObjectModel.KeyedCollection(Of String, EntitySalesItemPollingInfo)

    Public Sub New()
        MyBase.New()
    End Sub


#Region " Key "
    Protected Overrides Function GetKeyForItem(ByVal item As EntitySalesItemPollingInfo) As String
        Return item.Key
    End Function
#End Region

#Region " Constructors "

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each row is built without closing the reader, so the loop can go on. A second row with
        ' the same key makes Add throw an ArgumentException.
        Try
            Do While reader.Read()
                MyBase.Add(New EntitySalesItemPollingInfo(reader, False))
            Loop
        Finally
            'Do not read in pages - keep loading the entire collection
            'regardless if it's a pagingIDataReader or not, as the whole
            'point of the paging data reader is to load one page at a time.
            'Causes hundreds (seemingly) duplicate database call to load something which
            'should have been reading from memory
            If reader.IsClosed = False Then
                If closeAfterRead = True Then reader.Close()
            End If
        End Try
    End Sub

    Public Function CreateReader() As Renvatec.Utilities.MxBusinessObjectDataReader(Of EntitySalesItemPollingInfo)
        Return New Renvatec.Utilities.MxBusinessObjectDataReader(Of EntitySalesItemPollingInfo)(Me, EntitySalesItemPollingInfo.ReaderPropertyInformation())
    End Function
#End Region

#Region " AddRange "
    Public Overloads Sub AddRange(ByVal rangeToAdd As System.Collections.Generic.IList(Of EntitySalesItemPollingInfo))
        Dim item As EntitySalesItemPollingInfo
        For Each item In rangeToAdd
            ' Items whose key is already present are skipped. Within rangeToAdd, the first item
            ' with a given key wins.
            If Me.Contains(item.Key) = False Then
                Me.Add(item)
            End If
        Next
    End Sub
#End Region

#Region " TryGetValue "
    ''' <summary>
    ''' On a miss, value becomes defaultValue, which is Nothing unless one is passed.
    ''' </summary>
    Public Overloads Sub TryGetValue(ByVal key As String, ByRef value As EntitySalesItemPollingInfo, Optional ByVal defaultValue As EntitySalesItemPollingInfo = Nothing)
        If Me.Contains(key) = True Then
            value = Me(key)
        Else
            value = defaultValue
        End If
    End Sub
#End Region

#Region " ChangeItem "
    Public Sub ChangeItem(ByVal index As Integer, ByVal item As EntitySalesItemPollingInfo)
        MyBase.SetItem(index, item)
    End Sub


    Public Sub ChangeItem(ByVal item As EntitySalesItemPollingInfo)
        Dim index As Integer

        ' IndexOf finds this same instance. An item not in the collection gives -1, and SetItem
        ' then throws.
        index = Me.Items.IndexOf(item)
        MyBase.SetItem(index, item)
    End Sub
#End Region

End Class

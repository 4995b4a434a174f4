''' <summary>
''' Keeps StockVariance objects keyed by their Key, so each key appears at most once; it loads from
''' an IDataReader, merges lists without duplicating keys and feeds a data reader.
''' </summary>
<System.Serializable()> _
Public Class StockVarianceCollection
    Inherits Collections.ObjectModel.KeyedCollection(Of Long, StockVariance)
    Public Sub New()
        MyBase.New()
    End Sub
    Protected Overrides Function GetKeyForItem(ByVal item As StockVariance) As Long
        Return item.Key
    End Function
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' KeyedCollection.Add throws ArgumentException on a repeated Key, so such a result set stops
    ''' loading there; the Finally still closes the reader when asked.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                MyBase.Add(New StockVariance(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of StockVariance)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of StockVariance)(Me, StockVariance.ReaderPropertyInformation())
    End Function
    ''' <summary>
    ''' Checks each key against the collection as it grows, so with key 7 already present and a
    ''' range of keys 7, 8, 8 only the first 8 is added.
    ''' </summary>
    Public Overloads Sub AddRange(ByVal rangeToAdd As IList(Of StockVariance))
        For Each itemToAdd As StockVariance In rangeToAdd
            If Not MyBase.Contains(itemToAdd.Key) Then
                MyBase.Add(itemToAdd)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns through value rather than a Boolean; an absent key yields defaultValue, which is
    ''' Nothing if omitted.
    ''' </summary>
    Public Overloads Sub TryGetValue(ByVal key As Long, ByRef value As StockVariance, Optional ByVal defaultValue As StockVariance = Nothing)
        If MyBase.Contains(key) Then
            value = MyBase.Item(key)
        Else
            value = defaultValue
        End If
    End Sub
    Public Overloads Sub ChangeItem(ByVal index As Integer, ByVal item As StockVariance)
        MyBase.SetItem(index, item)
    End Sub
    Public Overloads Sub ChangeItem(ByVal item As StockVariance)
        Dim index As Integer = MyBase.Items.IndexOf(item)
        MyBase.SetItem(index, item)
    End Sub
End Class

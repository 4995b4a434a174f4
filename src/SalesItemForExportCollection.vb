Imports System.ComponentModel
Imports System.Collections
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports System.Collections.ObjectModel
''' <summary>
''' Collection of SalesItemForExport keyed by each item's Key. No two items may share a key.
''' </summary>
<Serializable()>
Public Class SalesItemForExportCollection
    Inherits System.Collections.ObjectModel.KeyedCollection(Of Long, SalesItemForExport)
#Region "CONSTRUCTORS"
    ''' <summary>
    ''' Creates a new, empty list of SalesItemForExport.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The key is captured when an item is added. Changing Key afterwards is not seen by
    ''' Contains or by Item(key).
    ''' </summary>
    Protected Overrides Function GetKeyForItem(item As SalesItemForExport) As Long
        Return item.Key
    End Function

    ''' <summary>
    ''' Creates a new list of SalesItemForExport and fills it with data from an IDataReader.
    ''' </summary>
    ''' <param name="reader">The reader to get the data from.</param>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Creates a new list of SalesItemForExport and fills it with data from an IDataReader.
    ''' </summary>
    ''' <param name="reader">The reader to get the data from.</param>
    ''' <param name="closeAfterRead">Whether or not the reader should be closed before this function exits.</param>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)

        Try
            Do While reader.Read()
                ' Add throws ArgumentException if two rows give the same Key. AddRange, by
                ' contrast, skips duplicates.
                Me.Add(New SalesItemForExport(reader, False))
            Loop
        Finally
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub

#End Region

#Region "Functions"

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesItemForExport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesItemForExport)(Me, SalesItemForExport.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' The first item with a given key wins. Later items with that key, including repeats
    ''' inside rangeToAdd, are dropped without error.
    ''' </summary>
    Public Sub AddRange(ByVal rangeToAdd As IList(Of SalesItemForExport))
        For Each item As SalesItemForExport In rangeToAdd
            If Not Contains(item.Key) Then
                Add(item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks Contains first because Item(key) throws KeyNotFoundException for a missing key.
    ''' When the key is absent, value receives defaultValue, which is Nothing unless given.
    ''' </summary>
    Public Sub TryGetValue(ByVal key As Long, ByRef value As SalesItemForExport, Optional ByVal defaultValue As SalesItemForExport = Nothing)
        If Contains(key) Then
            value = Item(key)
        Else
            value = defaultValue
        End If
    End Sub

    Public Sub ChangeItem(ByVal index As Integer, ByVal item As SalesItemForExport)
        Me.SetItem(index, item)
    End Sub

    Public Sub ChangeItem(ByVal item As SalesItemForExport)
        ' IndexOf matches by Equals on the inner list. If the item is not present, index is -1
        ' and SetItem throws ArgumentOutOfRangeException.
        Dim index As Integer = Items.IndexOf(item)
        Me.SetItem(index, item)
    End Sub

    ''' <summary>
    ''' Creates a new list of SalesItemForExport objects and copies data from the old ist into the new SalesItemForExports.
    ''' </summary>
    Public Function Copy() As SalesItemForExportCollection
        Dim new_list As New SalesItemForExportCollection
        For Each item As SalesItemForExport In Me
            new_list.Add(New SalesItemForExport(item))
        Next

        Return new_list
    End Function
#End Region
End Class

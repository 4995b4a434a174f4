''' <summary>
''' Keyed by CustomerInformationID, so the collection holds at most one header per customer.
''' </summary>
<Serializable()> _
Public Class CustomerSchemeHeaderCollection
    Inherits System.Collections.ObjectModel.KeyedCollection(Of Long, CustomerSchemeHeader)

    Public Sub New()
        MyBase.New()
    End Sub

#Region " Key "
    Protected Overrides Function GetKeyForItem(ByVal item As CustomerSchemeHeader) As Long
        Return item.Key
    End Function
#End Region

#Region " Constructors "

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' A second row for the same customer makes Add throw an ArgumentException.
        Try
            Do While reader.Read()
                MyBase.Add(New CustomerSchemeHeader(reader, False))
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

    Public Function CreateReader() As Renvatec.Utilities.MxBusinessObjectDataReader(Of CustomerSchemeHeader)
        Return New Renvatec.Utilities.MxBusinessObjectDataReader(Of CustomerSchemeHeader)(Me, CustomerSchemeHeader.ReaderPropertyInformation())
    End Function
#End Region

#Region " AddRange "
    Public Overloads Sub AddRange(ByVal rangeToAdd As System.Collections.Generic.IList(Of CustomerSchemeHeader))
        Dim item As CustomerSchemeHeader
        For Each item In rangeToAdd
            ' Customers already present are skipped. Within rangeToAdd, the first header for a
            ' customer wins.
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
    Public Overloads Sub TryGetValue(ByVal key As Long, ByRef value As CustomerSchemeHeader, Optional ByVal defaultValue As CustomerSchemeHeader = Nothing)
        If Me.Contains(key) = True Then
            value = Me(key)
        Else
            value = defaultValue
        End If
    End Sub
#End Region

#Region " ChangeItem "
    ''' <summary>
    ''' Putting in a header whose customer already sits at another index throws.
    ''' </summary>
    Public Sub ChangeItem(ByVal index As Integer, ByVal item As CustomerSchemeHeader)
        MyBase.SetItem(index, item)
    End Sub


    Public Sub ChangeItem(ByVal item As CustomerSchemeHeader)
        Dim index As Integer

        ' IndexOf finds this same instance. A header not in the collection gives -1, and SetItem
        ' then throws.
        index = Me.Items.IndexOf(item)
        MyBase.SetItem(index, item)
    End Sub
#End Region

#Region " Copy "
    'Create a copy of this collection
    Public Function Copy() As CustomerSchemeHeaderCollection
        Dim copyValue As New CustomerSchemeHeaderCollection
        Dim item As CustomerSchemeHeader
        For Each item In Me
            ' Headers are copied one by one, so the copy can be edited without touching the
            ' originals.
            copyValue.Add(New CustomerSchemeHeader(item))
        Next
        Return copyValue
    End Function
#End Region

End Class

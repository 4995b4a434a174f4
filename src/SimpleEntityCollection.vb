Imports System.Collections.ObjectModel
Imports RENVATEC.Utilities

<Serializable()> _
Public Class SimpleEntityCollection
    Inherits KeyedCollection(Of Long, SimpleEntity)

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Items are keyed by SimpleEntity.Key. Adding a second item with the same Key throws, so a
    ''' reader or table with duplicate keys fails part way through loading.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As SimpleEntity) As Long
        Return item.Key
    End Function

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            Do While reader.Read
                MyBase.Add(New SimpleEntity(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If (closeAfterRead) Then reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads rows from the DataTable directly, so no reader is opened or closed.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            MyBase.Add(New SimpleEntity(row))
        Next
    End Sub

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SimpleEntity)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SimpleEntity)(Me, SimpleEntity.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Skips any element whose Key is already present, including repeats within rangeToAdd itself,
    ''' so the first occurrence wins.
    ''' </summary>
    Public Overloads Sub AddRange(ByVal rangeToAdd As IList(Of SimpleEntity))
        For Each element As SimpleEntity In rangeToAdd
            If Not Me.Contains(element.Key) Then MyBase.Add(element)
        Next
    End Sub

End Class

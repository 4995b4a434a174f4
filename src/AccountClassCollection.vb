' Keyed collection of AccountClass objects indexed by AccountClassID, filled from every remaining
' reader row; the reader is closed afterward.
Imports System.Collections.ObjectModel

<Serializable()> _
Public Class AccountClassCollection
    Inherits KeyedCollection(Of Integer, AccountClass)

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Adding an item whose ID is already present throws, and that includes two rows that both fell
    ''' back to Integer.MinValue.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As AccountClass) As Integer
        Return item.AccountClassID
    End Function
    Public Sub New(ByVal reader As System.Data.IDataReader)
        While reader.Read()
            Me.Add(New AccountClass(reader, False))
        End While
        If Not (reader.IsClosed) Then
            reader.Close()
        End If
    End Sub
#End Region

End Class

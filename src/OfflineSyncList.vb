' Builds a list of OfflineSync records from every remaining row of an IDataReader, passing False
' so each record leaves the reader open, then closes the reader itself. ToBusinessObjectList
' copies the items into a new MxBusinessObject list.
Imports System.Data
Imports RENVATEC.Utilities
Imports System.Collections.Generic

<Serializable()> _
Public Class OfflineSyncList : Inherits List(Of OfflineSync)
#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)

        While (reader.Read())
            Me.Add(New OfflineSync(reader, False))
        End While
        If Not (reader.IsClosed) Then
            reader.Close()
        End If
    End Sub
#End Region

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
End Class

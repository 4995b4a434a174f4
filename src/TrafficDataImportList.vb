''' <summary>
''' Builds a list of TrafficDataImport items from the remaining rows of an IDataReader, and turns it
''' into an EntityBase list, a MxBusinessObjectDataReader over its items, or a copy made item by
''' item.
''' </summary>
<Serializable()> _
Public Class TrafficDataImportList
    Inherits System.Collections.Generic.List(Of TrafficDataImport)

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Elements are built with closeAfterRead False so the reader survives the loop. The Finally
    ''' closes it, when requested and still open, even after an exception. An empty result set gives
    ''' an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            Do While reader.Read()
                Me.Add(New TrafficDataImport(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead = True Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region " Methods "
    Public Function ToBaseList() As System.Collections.Generic.List(Of Global.Brinofen.Common.Domain.EntityBase)
        ' Keeps the same item instances, only retyped as EntityBase.
        Return New System.Collections.Generic.List(Of Global.Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TrafficDataImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TrafficDataImport)(Me, TrafficDataImport.ReaderPropertyInformation())
    End Function

    Public Function Copy() As TrafficDataImportList
        Dim returnValue As New TrafficDataImportList()
        For Each item As TrafficDataImport In Me
            ' Each item is rebuilt through the TrafficDataImport constructor that takes an
            ' instance, so the copied list has its own membership.
            returnValue.Add(New TrafficDataImport(item))
        Next
        Return returnValue
    End Function
#End Region

End Class

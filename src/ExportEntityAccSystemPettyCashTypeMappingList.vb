Imports Brinofen.Common.Domain

<Serializable()> _
Public Class ExportEntityAccSystemPettyCashTypeMappingList
    Inherits System.Collections.Generic.List(Of ExportEntityAccSystemPettyCashTypeMapping)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of ExportEntityAccSystemPettyCashTypeMapping))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Chains to the two-argument constructor with closeAfterRead set to True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' If closeAfterRead is False the reader stays open for the caller, who must close it. If it is
    ''' True the reader is closed here, whether the loop finished or threw.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' load the Reader
        Try
            While reader.Read()
                ' The reader is already on the row, because Read returned True. False keeps the
                ' item from being asked to close a reader that the loop reads again.
                Me.Add(New ExportEntityAccSystemPettyCashTypeMapping(reader, False))
            End While
        Finally
            ' The IsClosed check avoids calling Close a second time when the reader was already
            ' closed during the loop.
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' Uses array covariance through ToArray, so the result is a new list with a different type
        ' and the same count as this one.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ExportEntityAccSystemPettyCashTypeMapping)
        ' Lets this list be read like a data reader, column by column, using the properties the
        ' item type reports.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ExportEntityAccSystemPettyCashTypeMapping)(Me, ExportEntityAccSystemPettyCashTypeMapping.ReaderPropertyInformation())
    End Function

    Public Function Copy() As ExportEntityAccSystemPettyCashTypeMappingList
        Dim listCopy As New ExportEntityAccSystemPettyCashTypeMappingList
        For Each item As ExportEntityAccSystemPettyCashTypeMapping In Me
            ' Builds the copy one item at a time. An empty list yields an empty copy.
            listCopy.Add(New ExportEntityAccSystemPettyCashTypeMapping(item))
        Next

        Return listCopy
    End Function
End Class

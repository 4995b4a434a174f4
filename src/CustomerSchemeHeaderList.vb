''' <summary>
''' Holds CustomerSchemeHeader rows in read order, without the one-per-customer limit of the keyed
''' collection. It can load them from a data reader, copy them into new instances, widen them to a
''' base-type list or expose them as a reader.
''' </summary>
<Serializable()> _
Public Class CustomerSchemeHeaderList
    Inherits System.Collections.Generic.List(Of CustomerSchemeHeader)

    Public Sub New()
        MyBase.New()
    End Sub

#Region " Constructors "

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is built with closeAfterRead False so the reader is not closed mid-loop. The
    ''' Finally block closes it only when asked, even if a row throws, and skips a reader that is
    ''' already closed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read()
                MyBase.Add(New CustomerSchemeHeader(reader, False))
            Loop
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead = True Then reader.Close()
            End If
        End Try
    End Sub

#End Region

#Region "ToBaseList"
    ''' <summary>
    ''' Returns a new list holding the same item references, so edits to an item show in both lists,
    ''' while adding or removing items does not.
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function
#End Region

#Region " CreateReader "
    Public Function CreateReader() As Renvatec.Utilities.MxBusinessObjectDataReader(Of CustomerSchemeHeader)
        Return New Renvatec.Utilities.MxBusinessObjectDataReader(Of CustomerSchemeHeader)(Me, CustomerSchemeHeader.ReaderPropertyInformation())
    End Function
#End Region

#Region " Copy "
    'Create a copy of this collection
    Public Function Copy() As CustomerSchemeHeaderList
        Dim copyValue As New CustomerSchemeHeaderList
        Dim item As CustomerSchemeHeader
        For Each item In Me
            copyValue.Add(New CustomerSchemeHeader(item))
        Next
        Return copyValue
    End Function
#End Region

End Class

<System.Serializable()> _
Public Class AuditDataImportList
    Inherits System.Collections.Generic.List(Of AuditDataImport)

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <param name="members"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal members As System.Collections.Generic.IEnumerable(Of AuditDataImport))
        MyBase.New(members)
    End Sub

    ''' <param name="reader"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <param name="reader"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As [Boolean])
        ' Each row builds one item with closeAfterRead False, which leaves the reader open for
        ' the next Read.
        Try
            While reader.Read()
                Add(New AuditDataImport(reader, False))
            End While
        Finally
            ' Close is skipped when the reader is already closed or when the caller asked to keep
            ' it open.
            If Not reader.IsClosed AndAlso closeAfterRead Then reader.Close()
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' this is just a short cut method for those times when you need a vanilla List(Of T).
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' Copies the references into a new list, so adding or removing items there does not
        ' change this list.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray())
    End Function


    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of AuditDataImport)
        ' Exposes this list as a data reader over the properties
        ' AuditDataImport.ReaderPropertyInformation lists.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of AuditDataImport)(Me, AuditDataImport.ReaderPropertyInformation())
    End Function

End Class

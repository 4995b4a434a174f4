Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ContactList
    Inherits List(Of Contact)

#Region " Event Processing "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader once all rows are read.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

        Try
            Do While reader.Read
                MyBase.Add(New Contact(reader, False))
            Loop
        Finally
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Contert this IList into an IList of Brinofen.Common.Domain.EntityBase
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' It is necessary to perform this conversion before adding items to a DomainEventArgs object due to 
    ''' the way Generics work.
    ''' </remarks>
    Public Function ToBaseList() As List(Of EntityBase)
        ' The target type here is EntityBase, not MxBusinessObject as in the other lists. The
        ' result is a separate list of the same Contact objects.
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Provides a DataReader for this list of Contact objects.
    ''' </summary>
    ''' <returns>An MxBusinessObjectDataReader(Of Contact) DataReader.</returns>
    ''' <remarks>Use this mthod to provide a DataReader for this list to a Businss Action DomainEventArgs.</remarks>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of Contact)
        Return New MxBusinessObjectDataReader(Of Contact)(Me, Contact.ReaderPropertyInformation())
    End Function

    Public Function [Copy]() As ContactList
    Dim list As New ContactList
    For Each p As Contact In Me
        ' Each element goes through the Contact constructor that takes a Contact, so the new list
        ' holds new objects, not the originals.
        list.Add(New Contact(p))
    Next
    Return list
End Function

#End Region

End Class

' List of EntityItemClass objects that can be filled from a data reader, widened to an EntityBase
' list, or wrapped in an MxBusinessObjectDataReader.
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EntityItemClassList
    Inherits List(Of EntityItemClass)

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of EntityItemClass))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader once all rows are read.
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Each item is built with closeAfterRead False, so the reader stays open across rows. The
    ''' Finally block closes it once, even if building an item throws, but only when closeAfterRead
    ''' is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                Me.Add(New EntityItemClass(reader, False))
            End While
        Finally
            If Not (reader.IsClosed) Then
                If (closeAfterRead = True) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub


#End Region

#Region " Methods "
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' The returned list is new, but its items are the same objects as this list's.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray())
    End Function
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityItemClass)
        ' Passes this list and the property set returned by
        ' EntityItemClass.ReaderPropertyInformation.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityItemClass)(Me, EntityItemClass.ReaderPropertyInformation)
    End Function
#End Region

End Class

Imports Brinofen.Common.Domain

<Serializable()> _
Public Class FormStructureDataImportList
    Inherits System.Collections.Generic.List(Of FormStructureDataImport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of FormStructureDataImport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Delegates to the full constructor and asks it to close the reader when done.
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' A reader with no rows leaves the list empty. The reader is still closed afterwards when
    ''' closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' load the Reader
        Try
            While reader.Read()
                ' Passes False so that one row's item does not end the reader that later
                ' iterations depend on.
                Me.Add(New FormStructureDataImport(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' Returns a new list rather than this one, so changes to its membership do not affect this
        ' list.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of FormStructureDataImport)
        ' Wraps this list together with the item type's property set, which fixes the column list
        ' of the returned reader.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of FormStructureDataImport)(Me, FormStructureDataImport.ReaderPropertyInformation())
    End Function

    Public Function Copy() As FormStructureDataImportList
        Dim listCopy As New FormStructureDataImportList
        For Each item As FormStructureDataImport In Me
            ' Creates a fresh item from each existing one, so the two lists do not share item
            ' objects.
            listCopy.Add(New FormStructureDataImport(item))
        Next

        Return listCopy
    End Function
End Class

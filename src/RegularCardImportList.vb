' Fills a List of RegularCardImport entities from an open data reader. It also offers an
' EntityBase view, a business object data reader over the list, and an element-wise copy.
#If DEBUG Then
#End If

Option Strict On
Option Explicit On

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
 Public Class RegularCardImportList
    Inherits List(Of RegularCardImport)


#Region " Constructors "

    Public Sub New()
        ' Allow empty collection
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of RegularCardImport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Adds one entity per row until Read returns False, passing False so the reader stays open.
    ''' Finally closes it only when closeAfterRead is True and it is still open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New RegularCardImport(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region " Public Methods "

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of RegularCardImport)

        Return New MxBusinessObjectDataReader(Of RegularCardImport)(Me, RegularCardImport.ReaderPropertyInformation())
    End Function


    ''' <summary>
    ''' Each item is rebuilt with the RegularCardImport copy constructor rather than shared with
    ''' this list.
    ''' </summary>
    Public Function Copy() As RegularCardImportList

        Dim aRegularCardImportList As New RegularCardImportList()

        For Each item As RegularCardImport In Me

            aRegularCardImportList.Add(New RegularCardImport(item))

        Next

        Return aRegularCardImportList

    End Function

#End Region

End Class

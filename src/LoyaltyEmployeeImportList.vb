' A serializable list of LoyaltyEmployeeImport items that can be filled row by row from an
' IDataReader, duplicated into new item instances, widened to EntityBase, or exposed again as a
' reader.
Imports System.Collections.Generic
Imports System.Data

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class LoyaltyEmployeeImportList
    Inherits System.Collections.Generic.List(Of LoyaltyEmployeeImport)

    Public Sub New()

    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of LoyaltyEmployeeImport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Defaults closeAfterRead to True, so this overload always closes the reader once reading
        ' ends.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' The Finally block closes the reader even if building an item from a row throws, but only
        ' when closeAfterRead is True and the reader is still open.
        Try
            While reader.Read()
                Add(New LoyaltyEmployeeImport(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns this instance cast as a list of <see cref="EntityBase" />.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        ' ToArray takes a snapshot, so later adds or removes on this list do not change the
        ' returned list.
        Return New List(Of EntityBase)(ToArray)
    End Function

    ''' <summary>
    ''' Creates a reader for this collection.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltyEmployeeImport)
        Return New MxBusinessObjectDataReader(Of LoyaltyEmployeeImport)(Me, LoyaltyEmployeeImport.ReaderPropertyInformation)
    End Function

    Public Function Copy() As LoyaltyEmployeeImportList

        Dim result As New LoyaltyEmployeeImportList

        For Each item As LoyaltyEmployeeImport In Me
            ' The result holds new instances built from each item, not the same references.
            result.Add(New LoyaltyEmployeeImport(item))
        Next

        Return result

    End Function

End Class

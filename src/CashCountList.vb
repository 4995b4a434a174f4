' Builds a list of CashCount objects from a reader, a DataTable or a sequence. The list can be
' exposed as a base-typed list or as a data reader over its items. The reader path closes the
' reader in a Finally block unless told not to.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain


#Region "CashCountList"
<Serializable()> _
Public Class CashCountList
    Inherits List(Of CashCount)

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of CashCount))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        'Get the resultSet and convert it into a list
        Try
            While reader.Read
                Me.Add(New CashCount(reader, False))
            End While
        Finally
            'close the reader if necessary
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        ' Adds one item per row in the table's row order; an empty table gives an empty list, and
        ' no reader is involved.
        For Each row As DataRow In table.Rows
            Me.Add(New CashCount(row))
        Next
    End Sub

#End Region

#Region "Methods"

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of CashCount)
        ' Hands this list together with CashCount.ReaderPropertyInformation to the wrapping
        ' reader.
        Return New MxBusinessObjectDataReader(Of CashCount)(Me, CashCount.ReaderPropertyInformation())
    End Function

#End Region

End Class
#End Region

' Builds a list of CheckedListInstance objects from reader rows or from the rows of a DataTable.
' The list can be converted to a base-typed list, a data reader over the items, or a list of
' copies.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain


#Region "CheckedListInstance"
<Serializable()> _
Public Class CheckedListInstanceList

    Inherits List(Of BusinessObjects.CheckedListInstance)

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        'Get the resultSet and convert it into a list
        Try
            While reader.Read
                Me.Add(New BusinessObjects.CheckedListInstance(reader, False))
            End While
        Finally
            'close the reader if necessary
            If Not reader.IsClosed Then
                ' Only the Finally block closes the reader, and only when it is still open and
                ' closeAfterRead is True.
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            ' Creates one instance per DataRow in table order; this path does not touch any
            ' reader.
            Me.Add(New BusinessObjects.CheckedListInstance(row))
        Next
    End Sub

#End Region

#Region "Methods"

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of BusinessObjects.CheckedListInstance)
        Return New MxBusinessObjectDataReader(Of BusinessObjects.CheckedListInstance)(Me, CheckedListInstance.ReaderPropertyInformation())
    End Function

    Public Function Copy() As CheckedListInstanceList
        Dim result As New CheckedListInstanceList
        For Each item As CheckedListInstance In Me
            ' Every element is rebuilt through the CheckedListInstance copy constructor.
            result.Add(New CheckedListInstance(item))
        Next
        Return result
    End Function

#End Region

End Class
#End Region

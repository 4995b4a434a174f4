' Fills a list of CheckedList objects from a reader or a DataTable. It offers conversions to a
' base-typed list, a data reader over its items, and an element-wise copy. Reader rows are
' consumed until Read returns False.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain


#Region "CheckedList"
<Serializable()> _
Public Class CheckedListList

    Inherits List(Of BusinessObjects.CheckedList)

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        'Get the resultSet and convert it into a list
        Try
            While reader.Read
                ' Passing closeAfterRead False here leaves closing to the Finally block below.
                Me.Add(New BusinessObjects.CheckedList(reader, False))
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
        ' An empty table yields an empty list; otherwise rows are added in table order.
        For Each row As DataRow In table.Rows
            Me.Add(New BusinessObjects.CheckedList(row))
        Next
    End Sub

#End Region

#Region "Methods"

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Copies the current element references into a new list typed to the base class.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of BusinessObjects.CheckedList)
        Return New MxBusinessObjectDataReader(Of BusinessObjects.CheckedList)(Me, CheckedList.ReaderPropertyInformation())
    End Function

    Public Function Copy() As CheckedListList
        Dim result As New CheckedListList
        For Each item As CheckedList In Me
            result.Add(New CheckedList(item))
        Next
        Return result
    End Function

#End Region

End Class
#End Region

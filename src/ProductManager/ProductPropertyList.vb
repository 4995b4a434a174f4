' Builds a list of ProductProperty entities either from an IDataReader, one entity per Read call,
' or from every row of a DataTable. It can also hand the list on as EntityBase items or wrap it in
' a data reader.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports Brinofen.Common.Data

Namespace ProductManager
    <Serializable()> _
    Public Class ProductPropertyList
        Inherits List(Of ProductProperty)

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()

            Try
                While reader.Read()
                    ' False keeps each entity constructor from closing the reader, so the loop can
                    ' keep calling Read.
                    Me.Add(New ProductProperty(reader, False))
                End While
            Finally
                ' Runs even when building an entity throws, and closes only an open reader the
                ' caller asked to close.
                If Not reader.IsClosed Then
                    If (closeAfterRead) Then reader.Close()
                End If
            End Try
        End Sub

        Public Sub New(ByVal table As DataTable)
            MyBase.New()

            For Each row As DataRow In table.Rows
                Me.Add(New ProductProperty(row))
            Next
        End Sub
#End Region

        Public Function ToBaseList() As List(Of EntityBase)
            ' Copies into a new list, so adding or removing there leaves this list unchanged.
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of ProductProperty)
            ' Passes this list together with the property set from ReaderPropertyInformation.
            Return New MxBusinessObjectDataReader(Of ProductProperty)(Me, ProductProperty.ReaderPropertyInformation())
        End Function
    End Class
End Namespace

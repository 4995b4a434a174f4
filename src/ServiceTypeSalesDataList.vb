' Keeps ServiceTypeSalesData entities in a typed list. The list can be filled row by row from a
' data reader, widened to a List(Of EntityBase), or exposed again through an
' MxBusinessObjectDataReader built from the element type's ReaderPropertyInformation.
Imports System
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Collections.Generic

<Serializable()> _
Public Class ServiceTypeSalesDataList
    Inherits List(Of ServiceTypeSalesData)

    Public Sub New()
        MyBase.New()
    End Sub 'New

    Public Sub New(ByVal collection As IEnumerable(Of ServiceTypeSalesData))
        MyBase.New(collection)
    End Sub 'New

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub 'New

    ''' <summary>
    ''' Rows are built with closeAfterRead False so the loop can keep reading. The Finally block
    ''' closes the reader afterwards, even when a row throws, if closeAfterRead is set and it is
    ''' still open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read
                Me.Add(New ServiceTypeSalesData(reader, False))
            Loop
        Finally
            If Not (reader.IsClosed) Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub 'New

    Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Function CreateReader() As MxBusinessObjectDataReader(Of ServiceTypeSalesData)
        Return New MxBusinessObjectDataReader(Of ServiceTypeSalesData)(Me, ServiceTypeSalesData.ReaderPropertyInformation)
    End Function

End Class

' Holds ItemClass objects gathered from an existing sequence, a DataTable or a data reader. It can
' present them as a list of EntityBase or as an MxBusinessObjectDataReader built with
' ItemClass.ReaderPropertyInformation.
Imports System.Collections
Imports System.Collections.Generic
Imports RENVATEC.Utilities

<Serializable()>
Public Class ItemClassList
    Inherits List(Of ItemClass)

#Region " Class Constructors "
    Public Sub New()
        MyBase.New()
    End Sub


    Public Sub New(ByVal collection As IEnumerable(Of ItemClass))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' The single-argument form always asks for the reader to be closed when loading ends.
        Me.New(reader, True)
    End Sub

    Public Sub New( ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

        Try
            While reader.Read()
                ' Each row is built with closeAfterRead False, so the loop keeps control of the
                ' reader.
                MyBase.Add(New ItemClass(reader, false))
            End While
        Finally
            ' The Finally block runs even if Read or an ItemClass constructor throws. With
            ' closeAfterRead True the reader is then closed on failure too; with False the caller
            ' keeps ownership and must close it.
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        MyBase.new()

        For Each row As DataRow In table.Rows
            MyBase.Add(New ItemClass(row))
        Next
    End Sub


#End Region

#Region " Overridden Functions "

#Region " Brinofen Entity List "
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' A new list holding the same ItemClass objects, so changes to the list itself do not
        ' affect this one.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray)
    End Function

    Public Function CreateReader() AS MxBusinessObjectDataReader(Of ItemClass)
        Dim retValue As MxBusinessObjectDataReader(Of ItemClass)

        ' Convert The List to a Do Reader
        retValue = New MxBusinessObjectDataReader(Of ItemClass)(Me, ItemClass.ReaderPropertyInformation)

        ' Return The Populated Reader
        Return retValue
    End Function
#End Region

#End Region

End Class

Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlTypes
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Namespace FuelManagement
''' <summary>
''' This is a collection of <see cref="FuelTankReconDetail"/> business objects.
''' </summary>
''' <remarks>
''' This is a generated class.
''' Directly modifying this class is not recommended.  The reason for this is:
''' All exports of code and database schema should always be generated and not
''' typed in manually.
''' </remarks>
<Serializable()> _
Public Class FuelTankReconDetailList
    Inherits System.Collections.Generic.List(Of FuelTankReconDetail)
#Region " Constructor(s) "
    ''' <summary>
    ''' Create a new instance of <see cref="FuelTankReconDetailList"/>.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Create a new instance of <see cref="FuelTankReconDetailList"/>.
    ''' </summary>
    ''' <param name="reader"></param>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Create a new instance of <see cref="FuelTankReconDetailList"/>.
    ''' </summary>
    ''' <param name="reader"></param>
    ''' <param name="closeAfterRead"></param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each row is built with closeAfterRead False, so the row constructor leaves the reader
        ' open for the next Read. An empty result adds nothing and leaves the list empty.
        Try
            While reader.Read
                Me.Add(New FuelTankReconDetail(reader, False))
            End While
        Finally
            ' A reader that is already closed is left alone. With closeAfterRead False the caller
            ' keeps ownership and must close it.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
#End Region

#Region " CreateBaseList() "
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function
#End Region

#Region " CreateReader() "
    Public Function CreateReader() As MxBusinessObjectDataReader(Of FuelTankReconDetail)
        ' Columns come from FuelTankReconDetail.ReaderPropertyInformation, in that order.
        Return New MxBusinessObjectDataReader(Of FuelTankReconDetail)(Me, FuelTankReconDetail.ReaderPropertyInformation())
    End Function
#End Region


End Class


End Namespace

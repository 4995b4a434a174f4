' Collects EntityFuelTankRecon records, starting empty or holding one per remaining row of an
' IDataReader, and hands them on as a List(Of EntityBase) or as an MxBusinessObjectDataReader over
' the same items.
Option Explicit On
Option Strict On

#Region " Imports "
Imports Brinofen.Common.Domain
Imports System.Data
Imports System.Collections.Generic
Imports RENVATEC.Utilities
#End Region

#Region " Namespaces "
Namespace FuelManagement
#End Region

    <Serializable()> _
    Public Class EntityFuelTankReconList
        Inherits List(Of EntityFuelTankRecon)

#Region " Constructors "

        Public Sub New()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Each row is built with closeAfterRead False so the reader stays open for the next Read.
        ''' The Finally block then closes it once, even if building a row throws, unless it is
        ''' already closed or the caller passed False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read()
                    Me.Add(New EntityFuelTankRecon(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead = True Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

#End Region

#Region " ToBaseList "

        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray)
        End Function

#End Region

#Region " Datareader "

        Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityFuelTankRecon)
            Return New MxBusinessObjectDataReader(Of EntityFuelTankRecon)(Me, EntityFuelTankRecon.ReaderPropertyInformation())
        End Function

#End Region

    End Class
#Region " Namespaces "
End Namespace
#End Region

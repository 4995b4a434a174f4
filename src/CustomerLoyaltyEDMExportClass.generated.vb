Option Explicit On


Option Strict On


Imports Brinofen.Common.Extensions
Imports Brinofen.Common.Domain
Imports System.Data.SqlClient
Imports RENVATEC.Utilities
Imports Brinofen.Common.Persistence
Imports System.Linq

<System.Serializable()> _
Public Class CustomerLoyaltyEDMExportClassList
    Inherits List(Of Brinofen.BusinessObjects.CustomerLoyaltyEDMExportClass)

#Region " Custom Constructor Methods "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of Brinofen.BusinessObjects.CustomerLoyaltyEDMExportClass))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Create a Strongly Typed collection of CustomerLoyaltyEDMExportClass
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' The one-argument form always asks for the reader to be closed once every row has been
        ' read.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Create a Strongly Typed collection of CustomerLoyaltyEDMExportClass
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        With reader
            ' An empty reader adds nothing and leaves an empty list, but it is still closed when
            ' asked.
            Try
                While .Read()
                    Me.Add(New CustomerLoyaltyEDMExportClass(reader, False))
                End While
            Finally
                ' Close is skipped if the reader is already closed, so closing twice never happens
                ' here.
                If Not .IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End With
    End Sub
#End Region

#Region " To Method "

    ''' <summary>
    ''' This method serves the same purpose as the System.Linq To... methods without
    ''' given the developer a handle on the resulting collection Type which at present
    ''' does not appear to be possible using the .NET Framework.
    ''' </summary>
    ''' <returns>Generic List(Of EntityBase)</returns>
    Public Function ToBaseList() As List(Of EntityBase)
        ' The new list holds the same item objects; only the list itself is separate.
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

#End Region

    ''' <summary>
    ''' This method supports creating a reader from a collection instead of a single object.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of CustomerLoyaltyEDMExportClass)
        Return New MxBusinessObjectDataReader(Of CustomerLoyaltyEDMExportClass) _
            (Me, CustomerLoyaltyEDMExportClass.ReaderPropertyInformation())
    End Function

    Public Function Copy() As CustomerLoyaltyEDMExportClassList
        Dim result As New CustomerLoyaltyEDMExportClassList()
        For Each item As CustomerLoyaltyEDMExportClass In Me
            ' Unlike ToBaseList, each entry is a new object built from the original.
            result.Add(New CustomerLoyaltyEDMExportClass(item))
        Next
        Return result
    End Function


End Class

' Collects PurchaseOrder objects from a data reader or a DataTable. It can convert them to a list
' of EntityBase or an MxBusinessObjectDataReader, and Copy produces a list whose elements are new
' PurchaseOrder objects.
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Domain


<Serializable()>
Public Class PurchaseOrderList
    Inherits List(Of PurchaseOrder)

#Region " Class Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' With closeAfterRead True the Finally block closes the reader even if loading throws; with
    ''' False the caller must close it.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, closeAfterRead As Boolean)
        MyBase.New()

        Try
            While reader.Read()
                ' False stops each PurchaseOrder from closing the reader before the loop reaches
                ' the next row.
                MyBase.Add(New PurchaseOrder(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Sub New(table As DataTable)
        MyBase.new()

        For Each row As DataRow In table.Rows
            MyBase.Add(New PurchaseOrder(row))
        Next
    End Sub

#End Region

#Region "List Functions "
    Public Function ToBaseList() As List(Of EntityBase)
        ' The new list shares the same PurchaseOrder objects; only the list is new.
        Return New List(Of EntityBase)(ToArray)
    End Function

    Public Function CreateReader() AS MxBusinessObjectDataReader(Of PurchaseOrder)
        Dim retValue As MxBusinessObjectDataReader(Of PurchaseOrder)

        ' Convert The List to a Do Reader
        retValue = New MxBusinessObjectDataReader(Of PurchaseOrder)(Me, PurchaseOrder.ReaderPropertyInformation)

        ' Return The Populated Reader
        Return retValue
    End Function
#End Region

    ''' <summary>
    ''' Each element is passed to the PurchaseOrder constructor that takes a PurchaseOrder, so the
    ''' result holds distinct objects in the same order instead of the same references.
    ''' </summary>
    Public Function Copy() As PurchaseOrderList
        Dim result As New PurchaseOrderList 
        For Each current As PurchaseOrder In Me
            result.Add( New PurchaseOrder( current ) )
        Next
        Return result
    End Function

End Class

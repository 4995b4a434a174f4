' Collections of fulfillment orders and order details, each filled by reading a data reader row by
' row. Every item is constructed with closeAfterRead set to False, and the reader is closed once
' after the loop. The List types keep rows in reader order and allow repeats. The KeyedCollection
' types index items by their transaction ID, so Add rejects a second item whose ID is already
' present.
Option Strict On
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports RENVATEC.Utilities

<Serializable()> _
Public Class FulfillmentOrderList
    Inherits List(Of FulfillmentOrder)

    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.new()
        Do While reader.Read
            Me.Add(New FulfillmentOrder(reader, False))
        Loop
        If Not reader.IsClosed Then reader.Close()
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Passes this list and FulfillmentOrder.PropertyInformation() to a new
    ''' MxBusinessObjectDataReader; each call creates a separate reader over the same list.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of FulfillmentOrder)
        Return New MxBusinessObjectDataReader(Of FulfillmentOrder)(Me, FulfillmentOrder.PropertyInformation())
    End Function

End Class

<Serializable()> _
Public Class FulfillmentOrderCollection
    Inherits KeyedCollection(Of Integer, FulfillmentOrder)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Supplies the key that KeyedCollection uses both for lookup by TransactionFulfillmentOrderID
    ''' and for the duplicate check in Add.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As FulfillmentOrder) As Integer
        Return item.TransactionFulfillmentOrderID
    End Function

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        ' If Add throws on a duplicate ID, the loop ends before the close step below runs.
        Do While reader.Read
            Me.Add(New FulfillmentOrder(reader, False))
        Loop
        If Not reader.IsClosed Then reader.Close()
    End Sub

    Public Function CreateReader() As MxBusinessObjectDataReader(Of FulfillmentOrder)
        Return New MxBusinessObjectDataReader(Of FulfillmentOrder)(Me, FulfillmentOrder.PropertyInformation())
    End Function

End Class

<Serializable()> _
Public Class FulfillmentOrderDetailList
    Inherits List(Of FulfillmentOrderDetail)

    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.new()
        Do While reader.Read
            Me.Add(New FulfillmentOrderDetail(reader, False))
        Loop
        If Not reader.IsClosed Then reader.Close()
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

End Class

<Serializable()> _
Public Class FulfillmentOrderDetailCollection
    Inherits KeyedCollection(Of Integer, FulfillmentOrderDetail)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Details are keyed by TransactionFulfillmentOrderDetailID, so two details with the same ID
    ''' cannot both be held.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As FulfillmentOrderDetail) As Integer
        Return item.TransactionFulfillmentOrderDetailID
    End Function

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        Do While reader.Read
            Me.Add(New FulfillmentOrderDetail(reader, False))
        Loop
        If Not reader.IsClosed Then reader.Close()
    End Sub

End Class

Imports System
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
''' <summary>
''' OrderSummary business object list.
''' </summary>
<Serializable()> _
Public Class ProductionOrderSummaryList
    Inherits List(Of ProductionOrderSummary)

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader)
        ' Each item gets False so the shared reader stays open across rows. The reader is
        ' always closed here after the last row.
        Do While reader.Read()
            Me.Add(New ProductionOrderSummary(reader, False))
        Loop
        If Not reader.IsClosed Then reader.Close()
    End Sub

    ''' <summary>
    ''' Copy all the objects in the collection to a new list of MxBusinessObjects
    ''' </summary>
    ''' <returns>A List of MxBusinessObjects</returns>
    ''' <remarks></remarks>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' The result is a new list, but its entries are the same objects as in this one.
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class

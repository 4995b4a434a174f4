Imports System
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
''' <summary>
''' ProductionOrder business object list.
''' </summary>
<Serializable()> _
Public Class ProductionOrderList
    Inherits List(Of ProductionOrder)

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
        ' Items pass False so the loop keeps the reader open. Once rows run out it is closed
        ' here, even for an empty result.
        Do While reader.Read()
            Me.Add(New ProductionOrder(reader, False))
        Loop
        If Not reader.IsClosed Then reader.Close()
    End Sub

    ''' <summary>
    ''' Copy all the objects in the collection to a new list of MxBusinessObjects
    ''' </summary>
    ''' <returns>A List of MxBusinessObjects</returns>
    ''' <remarks></remarks>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' The new list holds the same item references, not copies.
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class

Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' List of deliveries that can be filled from a data reader, read back through a data reader,
''' and copied element by element.
''' </summary>
<Serializable()> _
Public Class ItemDeliveryList
    Inherits List(Of ItemDelivery)

#Region "Constructors"

    ''' <summary>
    ''' Create a new instance
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Create a new instance
    ''' </summary>
    ''' <param name="collection"></param>
    Public Sub New(ByVal collection As IEnumerable(Of ItemDelivery))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Create a new instance from an IDataReader
    ''' </summary>
    ''' <param name="reader"></param>
    Public Sub New(ByVal reader As IDataReader)
        MyClass.New(reader, True)
    End Sub

    ''' <summary>
    ''' Create a new instance from an IDataReader
    ''' </summary>
    ''' <param name="reader"></param>
    ''' <param name="closeAfterRead"></param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' Reads every remaining row. An empty result set leaves the list empty.
        Try
            Do While (reader.Read())
                ' Each row is read with closeAfterRead False. Closing here would end the loop
                ' after the first row.
                Me.Add(New ItemDelivery(reader, False))
            Loop
        Finally
            ' The reader is closed at most once, after the last row, and only when asked and not
            ' already closed.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try

    End Sub

#End Region

#Region "Implicit Interface Implementations (for generic method constraints)"

    ''' <summary>
    ''' Returns this collection as a collection of EntityBase
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' The new list holds the same element references, not copies. Changes made through it
        ' show up in this list.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

#End Region

#Region "Collection Methods"

    ''' <summary>
    ''' Creates an IDataReader for this collection
    ''' </summary>
    ''' <returns></returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ItemDelivery)
        ' Columns are exposed in the order given by ItemDelivery.ReaderPropertyInformation.
        Return New MxBusinessObjectDataReader(Of ItemDelivery)(Me, ItemDelivery.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' Copy this collection to a new instance
    ''' </summary>
    ''' <returns></returns>
    Public Function Copy() As ItemDeliveryList
        ' Each element is copied with the copy constructor, so the new list shares no
        ' ItemDelivery instances with this one. A Nothing element makes the copy throw.
        Dim newList As New ItemDeliveryList
        For Each x As ItemDelivery In Me
            newList.Add(New ItemDelivery(x))
        Next
        Return newList
    End Function

#End Region

End Class

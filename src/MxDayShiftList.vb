Imports System.Collections.Generic
Imports System.Data
Imports System.Xml
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class MxDayShiftList
    Inherits List(Of MxDayShift)


    ''' <summary>
    ''' Find shifts in collection by day id.
    ''' </summary>
    ''' <param name="dayId">Day id.</param>
    ''' <returns>List of MxDayShift for given day.</returns>
    Public Function FindByDayId(ByVal dayId As Long) As MxDayShiftList
        ' Returns the same shift instances, not copies. The result is an empty list when no
        ' shift matches.
        Dim found As New MxDayShiftList
        For Each shift As MxDayShift In Me
            If shift.MXDayID = dayId Then found.Add(shift)
        Next

        Return found
    End Function

    ''' <summary>
    ''' Create empty collection;
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates collection of given items.
    ''' </summary>
    ''' <param name="collection">Items to add.</param>
    Public Sub New(ByVal collection As IEnumerable(Of MxDayShift))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Creates collection using data from <see cref="reader"/>.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader once all rows are read.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Creates collection using data from <see cref="reader"/>.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Reads from the reader's current position to the end. Rows already consumed before
        ' the call are not included.
        Try
            While reader.Read
                ' False keeps each shift from closing the reader, which would end the loop after
                ' the first row.
                Me.Add(New MxDayShift(reader, False))
            End While
        Finally
            ' Skips closing a reader that is already closed.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates collection of elements filled with data from <see cref="table"/>.
    ''' </summary>
    ''' <param name="table">Data source.</param>
    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            ' Each row uses the row constructor's defaults, so missing text stays Nothing.
            Me.Add(New MxDayShift(row))
        Next
    End Sub

    ''' <summary>
    ''' Creates collection of elements filled with data from <see cref="nodes"/>.
    ''' </summary>
    ''' <param name="nodes">Data source.</param>
    Public Sub New(ByVal nodes As XmlNodeList)
        For Each node As XmlNode In nodes
            Me.Add(New MxDayShift(node))
        Next
    End Sub

    ''' <summary>
    ''' Exports collection to EntityBase list.
    ''' </summary>
    ''' <returns>List of EntityBase.</returns>
    Public Function ToBaseList() As List(Of EntityBase)
        ' A new list of the same shift instances. Adding to or removing from it leaves this
        ' list unchanged, but edits to a shift show in both.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Creates MxBusinessObjectDataReader using item properties as columns.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of MxDayShift)
        ' Reads over this list as it stands, with columns in PropertyInformation order.
        Return New MxBusinessObjectDataReader(Of MxDayShift)(Me, MxDayShift.ReaderPropertyInformation)
    End Function

End Class

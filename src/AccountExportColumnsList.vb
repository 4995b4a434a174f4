Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities

''' <summary>
''' Manages a list of AccountExportColumns objects.
''' </summary>
''' <remarks>Created from XSLT template</remarks>
<Serializable()> _
Public Class AccountExportColumnsList
    Inherits List(Of AccountExportColumns)

#Region " Constructors "

    ''' <summary>
    ''' Creates a new instance of AccountExportColumnsList.
    ''' </summary>
    ''' <remarks>Created from XSLT template</remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of AccountExportColumnsList.
    ''' </summary>
    ''' <param name="collection">The collection of AccountExportColumns objects to add to the collection</param>
    ''' <remarks>Created from XSLT template</remarks>
    Public Sub New(ByVal collection As IEnumerable(Of AccountExportColumns))
        MyBase.new(collection)
    End Sub

    ''' <summary>
    ''' Creates a new instance of AccountExportColumnsList.
    ''' </summary>
    ''' <param name="reader">The IDataReader containing the values</param>
    ''' <remarks>Created from XSLT template</remarks>
    Public Sub New(ByVal reader As IDataReader)
        ' This single-argument form always closes the reader once every row has been read.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Creates a new instance of AccountExportColumnsList.
    ''' </summary>
    ''' <param name="reader">The IDataReader containing the values</param>
    ''' <param name="closeAfterRead">Whether to close the IDataReader after loading the list.</param>
    ''' <remarks>Created from XSLT template</remarks>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each row is built with closeAfterRead False so the list alone decides when the
        ' reader closes. Passing True per row could close the reader after the first element.
        ' An empty result set gives an empty list.
        Try
            While (reader.Read)
                MyBase.Add(New AccountExportColumns(reader, False))
            End While
        Finally
            ' see if it should be closed.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Returns a list of the EntityBase objects from this collection. This is a shallow copy operation.
    ''' </summary>
    ''' <returns>A List(Of EntityBaseobject)</returns>
    ''' <remarks>Created from XSLT template</remarks>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' The elements are shared, not copied, so a change made through the returned list
        ' changes the objects held here.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Creates an IDataReader that can be used to pass Business Object data to the SQL bulk loader for inserts.
    ''' </summary>
    ''' <returns>An IDataReader</returns>
    ''' <remarks>Created from XSLT template</remarks>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of AccountExportColumns)
        ' Column set and order come from AccountExportColumns.ReaderPropertyInformation, so
        ' the bulk loader's column mapping must follow that list.
        Return New MxBusinessObjectDataReader(Of AccountExportColumns)(Me, AccountExportColumns.ReaderPropertyInformation)
    End Function
#End Region

#Region " Extended "

    ''' <summary>
    ''' Create a copy of this list
    ''' </summary>
    Public Function Copy() As AccountExportColumnsList
        Dim result As New AccountExportColumnsList
        For Each o As AccountExportColumns In Me
            ' Unlike ToBaseList, each element is rebuilt through the AccountExportColumns copy
            ' constructor, so the new list does not share element instances with this one.
            result.Add(New AccountExportColumns(o))
        Next
        Return result
    End Function

#End Region

End Class

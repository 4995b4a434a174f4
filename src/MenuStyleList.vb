Imports System.Collections.Generic
Imports System.Collections.ObjectModel

Imports System.Data
Imports System.Data.SqlClient
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class MenuStyleList
    Inherits List(Of MenuStyle)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary> Will read all the available rows in order
    '''  and close the reader. </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New()
        While reader.Read()
            ' Rows are built with closeAfterRead False so the reader stays open until the loop
            ' ends.
            Add(New MenuStyle(reader, False))
        End While

        If Not reader.IsClosed Then reader.Close()
    End Sub

    ''' <summary> Convert to a list of the base record type, can be used
    '''  to populate a control bound to mx.common.domain.entity for example </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray())
    End Function


End Class
''' <summary>
''' Styles are indexed by PropertyName, so one can be looked up by name as well as by position.
''' </summary>
<Serializable()> _
Public Class MenuStyleCollection
    Inherits KeyedCollection(Of String, MenuStyle)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>Override to indicate what the key should be for the collection
    ''' when dynamic modifications are made
    ''' </summary>
    ''' <param name="item"></param>
    Protected Overrides Function GetKeyForItem(ByVal item As MenuStyle) As String
        ' Two styles with the same PropertyName cannot both be added, because
        ' KeyedCollection.Add throws on a duplicate key. A key changed after the style is
        ' added is not re-indexed.
        Return item.PropertyName
    End Function

    ''' <summary> An exception will be thrown if the reader does not have a column
    ''' for every property. See the documentation for MxDataUtility.TryGetValueFromReader() for
    ''' more information. </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        While reader.Read()
            ' A repeated PropertyName among the rows makes this constructor throw partway
            ' through loading.
            Add(New MenuStyle(reader, False))
        End While

        If Not reader.IsClosed Then reader.Close()
    End Sub

End Class

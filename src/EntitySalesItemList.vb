' Holds EntitySalesItem objects in a list that can start empty, copy another sequence, or take
' every remaining row of an IDataReader or every row of a DataTable. Once filled, it can be handed
' out as a List of EntityBase or wrapped as an MxBusinessObjectDataReader over its items.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EntitySalesItemList
	Inherits List(Of EntitySalesItem)

#Region " Class Member Declarations "
   '--none--
#End Region

#Region " Constructors "

#Region " Default "
   Public Sub New()
     MyBase.New()
   End Sub
   Public Sub New(ByVal collection As IEnumerable(Of EntitySalesItem))
     MyBase.New(collection)
   End Sub
#End Region

#Region " IDataReader "

   ''' <summary>
   ''' Defaults closeAfterRead to True, so the reader is closed once all rows are read.
   ''' </summary>
   Public Sub New(ByVal reader As IDataReader)

     Me.New(reader, True)

   End Sub

   Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
     MyBase.New()

     ' Must advanced to next record because
     '   ExecuteReader positions just before 
     '   start of stream.
     '
     Dim i As EntitySalesItem
     Try
       While reader.Read
         i = New EntitySalesItem(reader, False)

         MyBase.Add(i)
       End While
     Finally
       ' The Finally block runs even if building an item throws, and the IsClosed test skips a
       ' reader that is already closed.
       If Not reader.IsClosed Then
         If closeAfterRead Then reader.Close()
       End If
     End Try
   End Sub

#End Region

#Region "DataTable"

   Public Sub New(ByVal table As System.Data.DataTable)
     MyBase.New()

     For Each r As DataRow In table.Rows

       Dim item As New EntitySalesItem(r)
       Add(item)

     Next
   End Sub

#End Region

#End Region

#Region " Base Object List Conversion Support "

   Public Function ToBaseList() As List(Of EntityBase)
     Return New List(Of EntityBase)(ToArray())
   End Function


   Public Function CreateReader() As MxBusinessObjectDataReader(Of EntitySalesItem)

     Return New MxBusinessObjectDataReader(Of EntitySalesItem)(Me, EntitySalesItem.ReaderPropertyInformation())

   End Function

#End Region

 End Class

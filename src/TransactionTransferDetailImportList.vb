 ''' <summary>
 ''' List of TransactionTransferDetailImport objects.
 ''' </summary>
<Serializable()>
Public Class TransactionTransferDetailImportList
	Inherits System.Collections.Generic.List(Of TransactionTransferDetailImport)

   #Region "Constructors"

   ''' <summary>
   ''' Initializes a new instance of the <see cref="TransactionTransferDetailImportList" /> class.
   ''' </summary>
   Public Sub New()
     MyBase.New()
   End Sub

   ''' <summary>
   ''' Initializes a new instance of the <see cref="TransactionTransferDetailImportList" /> class.
   ''' </summary>
   ''' <param name="reader">Reader object for contructing the TransactionTransferDetailImportList object.</param>
   Public Sub New(ByVal reader As IDataReader)
     Me.New(reader, True)
   End Sub

   ''' <summary>
   ''' Initializes a new instance of the <see cref="TransactionTransferDetailImportList" /> class.
   ''' </summary>
   ''' <param name="reader">Reader object for contructing the TransactionTransferDetailImportList object.</param>
   ''' <param name="closeAfterRead">if set to <c>true</c> closes the reader object after contructing the object.</param>
   Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
     ' Loop through the data using the data reader and add the data 
     ' to the collection within this class
     Try
       Do While reader.Read
         ' Passing False keeps the reader open between rows, so each detail reads just the current
         ' row. An empty result set yields an empty list.
         Me.Add(New TransactionTransferDetailImport(reader, False))
       Loop
     Finally
       'close the reader
       If Not reader.IsClosed Then
         If closeAfterRead Then reader.Close()
       End If
     End Try
   End Sub

   ''' <summary>
   ''' Initializes a new instance of the System.Collections.Generic.List@'1 class that contains elements copied from the specified collection and has sufficient capacity to accommodate the number of elements copied.
   ''' </summary>
   ''' <param name="collection">The System.Collections.Generic.IEnumerable@'1 whose elements are copied to the new list.</param>
   ''' <exception cref="T:System.ArgumentNullException">collection is null.</exception>
   Public Sub New(ByVal collection As IEnumerable(Of TransactionTransferDetailImport))
     MyBase.New(collection)
   End Sub

   ''' <summary>
   ''' Initializes a new instance of the <see cref="Brinofen.BusinessObjects.TransactionTransferDetailImportList" /> class.
   ''' </summary>
   ''' <param name="table">The table.</param>
   Public Sub New(ByVal table As System.Data.DataTable)
     For Each row As DataRow In table.Rows
       ' Rows are added in table order, one detail per row. An empty table gives an empty list.
       Me.Add(New TransactionTransferDetailImport(row))
     Next
   End Sub


   #End Region

   #Region "Methods"

   ''' <summary>
   ''' Converts the list of entities to a list of base entities.
   ''' </summary>
   ''' <returns>List of EntityBaseObjects</returns>
   Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
     ' Only the list is new: both lists share the same item references, so edits to an item show
     ' in each.
     Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
   End Function

   ''' <summary>
   ''' Creates a reader for the data bound controls.
   ''' </summary>
   Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionTransferDetailImport)
     Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionTransferDetailImport)(Me, TransactionTransferDetailImport.ReaderPropertyInformation)
   End Function

   ''' <summary>
   ''' Duplicates the current list to a new list.
   ''' </summary>
   Public Function Copy() As TransactionTransferDetailImportList
     Dim list As New TransactionTransferDetailImportList
     ' Each element goes through the constructor taking a source item instead of the same
     ' reference being added. Adding to or removing from the copy leaves this list unchanged.
     For Each punch In Me
       list.Add(New TransactionTransferDetailImport(punch))
     Next
     Return list
   End Function

   #End Region

 End Class

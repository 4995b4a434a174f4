 ''' <summary>
 ''' List of TransactionTransferImport objects.
 ''' </summary>
<Serializable()>
Public Class TransactionTransferImportList
	Inherits System.Collections.Generic.List(Of TransactionTransferImport)

   #Region "Constructors"

   ''' <summary>
   ''' Initializes a new instance of the <see cref="TransactionTransferImportList" /> class.
   ''' </summary>
   Public Sub New()
     MyBase.New()
   End Sub

   ''' <summary>
   ''' Initializes a new instance of the <see cref="TransactionTransferImportList" /> class.
   ''' </summary>
   ''' <param name="reader">Reader object for contructing the TransactionTransferImportList object.</param>
   Public Sub New(ByVal reader As IDataReader)
     Me.New(reader, True)
   End Sub

   ''' <summary>
   ''' Initializes a new instance of the <see cref="TransactionTransferImportList" /> class.
   ''' </summary>
   ''' <param name="reader">Reader object for contructing the TransactionTransferImportList object.</param>
   ''' <param name="closeAfterRead">if set to <c>true</c> closes the reader object after contructing the object.</param>
   Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
     ' Loop through the data using the data reader and add the data 
     ' to the collection within this class
     Try
       Do While reader.Read
         ' False keeps the reader open so the loop can move on to the next row. Reading begins at
         ' the reader's current position.
         Me.Add(New TransactionTransferImport(reader, False))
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
   Public Sub New(ByVal collection As IEnumerable(Of TransactionTransferImport))
     MyBase.New(collection)
   End Sub

   ''' <summary>
   ''' Initializes a new instance of the <see cref="Brinofen.BusinessObjects.TransactionTransferImportList" /> class.
   ''' </summary>
   ''' <param name="table">The table.</param>
   Public Sub New(ByVal table As System.Data.DataTable)
     For Each row As DataRow In table.Rows
       ' One import per table row, kept in row order. No rows give an empty list.
       Me.Add(New TransactionTransferImport(row))
     Next
   End Sub


   #End Region

   #Region "Methods"

   ''' <summary>
   ''' Converts the list of entities to a list of base entities.
   ''' </summary>
   ''' <returns>List of EntityBaseObjects</returns>
   Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
     ' The returned list shares item references with this one. Membership is separate, but edits
     ' to an item appear in both lists.
     Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
   End Function

   ''' <summary>
   ''' Creates a reader for the data bound controls.
   ''' </summary>
   Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionTransferImport)
     Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionTransferImport)(Me, TransactionTransferImport.ReaderPropertyInformation)
   End Function

   ''' <summary>
   ''' Duplicates the current list to a new list.
   ''' </summary>
   Public Function Copy() As TransactionTransferImportList
     Dim list As New TransactionTransferImportList
     ' Each item is passed to the constructor taking a source item rather than added by
     ' reference. Changes to the copy's membership do not affect this list.
     For Each punch In Me
       list.Add(New TransactionTransferImport(punch))
     Next
     Return list
   End Function

   #End Region

 End Class

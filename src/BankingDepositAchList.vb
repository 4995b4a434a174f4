Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities

''' <summary>
''' Manages a list of BankingDepositAch objects.
''' </summary>
''' <remarks>Created from XSLT template</remarks>
<Serializable()> Public Class BankingDepositAchList
   Inherits List(Of BankingDepositAch)

#Region "Constructors"

   ''' <summary>
   ''' Creates a new instance of BankingDepositAchList.
   ''' </summary>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New()
   End Sub

   ''' <summary>
   ''' Creates a new instance of BankingDepositAchList.
   ''' </summary>
   ''' <param name="collection">The collection of BankingDepositAch objects to add to the collection</param>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New(ByVal collection As IEnumerable(Of BankingDepositAch))
      MyBase.New(collection)
   End Sub

   ''' <summary>
   ''' Creates a new instance of BankingDepositAchList.
   ''' </summary>
   ''' <param name="reader">The IDataReader containing the values</param>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New(ByVal reader As IDataReader)
      ' The single-argument form always closes the reader after the last row.
      Me.New(reader, True)
   End Sub

   ''' <summary>
   ''' Creates a new instance of BankingDepositAchList.
   ''' </summary>
   ''' <param name="reader">The IDataReader containing the values</param>
   ''' <param name="closeAfterRead">Whether to close the IDataReader after loading the list.</param>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      Try
         While (reader.Read)
            ' False is required here, because BankingDepositAch closes the reader when
            ' closeAfterRead is True. That would end the loop after one row.
            MyBase.Add(New BankingDepositAch(reader, False))
         End While
      Finally
         ' see if it should be closed.
         If Not reader.IsClosed Then
            If closeAfterRead Then reader.Close()
         End If
      End Try
   End Sub

#End Region

#Region "Methods"

   ''' <summary>
   ''' Returns a list of the EntityBase objects from this collection. This is a shallow copy operation.
   ''' </summary>
   ''' <returns>A List(Of EntityBaseobject)</returns>
   ''' <remarks>Created from XSLT template</remarks>
   Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
      ' The elements are shared, not copied, so edits through the returned list reach the same
      ' objects.
      Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
   End Function

   ''' <summary>
   ''' Creates an IDataReader that can be used to pass Business Object data to the SQL bulk loader for inserts.
   ''' </summary>
   ''' <returns>An IDataReader</returns>
   ''' <remarks>Created from XSLT template</remarks>
   Public Function CreateReader() As MxBusinessObjectDataReader(Of BankingDepositAch)
      ' The bulk loader gets its columns from BankingDepositAch.ReaderPropertyInformation, in
      ' that order.
      Return New MxBusinessObjectDataReader(Of BankingDepositAch)(Me, BankingDepositAch.ReaderPropertyInformation)
   End Function
#End Region

#Region "Copy"

   ''' <summary>
   ''' Create a copy of this list.
   ''' </summary>
   ''' <returns>A new instance of BankingDepositAchList</returns>
   ''' <remarks>This is primarily used to create read-only business object lists, but can be used for any general purpose copy constructor.</remarks>
   Public Function Copy() As BankingDepositAchList
     ' Unlike ToBaseList, each element is rebuilt with the copy constructor. Editing an element
     ' in the copy leaves the original list unchanged, and the new elements raise their own
     ' PropertyChanged while being filled.
     Dim result As BankingDepositAchList = New BankingDepositAchList()
     For Each o As BankingDepositAch In Me
       result.Add(New BankingDepositAch(o))
     Next
     Return result
   End Function
#End Region

End Class

' Holds TransactionSupplyOrderDetailImport items loaded from an IDataReader or from another
' collection. The list can be converted to an EntityBase list, exposed as a data reader over its
' items, or copied into new element instances.
Option Strict On
Option Explicit On
Option Infer Off


<Serializable()> _
Public Class TransactionSupplyOrderDetailImportList
	Inherits System.Collections.Generic.List(Of TransactionSupplyOrderDetailImport)


#Region "Constructors"

	Public Sub New()
		MyBase.New()
	End Sub


	Public Sub New(ByVal collection As IEnumerable(Of TransactionSupplyOrderDetailImport))
		MyBase.New(collection)
	End Sub


	Public Sub New(ByVal reader As System.Data.IDataReader)
		Me.New(reader, True)
	End Sub


	''' <summary>
	''' Each element is built with False so the loop keeps the reader open. The Finally closes the
	''' reader even if an element constructor throws, but only when closeAfterRead is True and the
	''' reader is not already closed.
	''' </summary>
	Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read
				Me.Add(New TransactionSupplyOrderDetailImport(reader, False))
			End While
		Finally
			If Not reader.IsClosed AndAlso closeAfterRead Then reader.Close()
		End Try
	End Sub

#End Region


#Region "Methods"

	Public Overloads Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
		' ToArray followed by the base-typed constructor produces a new list that holds the same
		' element references.
		Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
	End Function

#End Region


#Region "Reader"

	Public Overloads Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSupplyOrderDetailImport)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSupplyOrderDetailImport)(Me, TransactionSupplyOrderDetailImport.ReaderPropertyInformation)
	End Function

#End Region

#Region "Copy"

       ''' <summary>
       ''' Builds each element through the element's constructor that takes an existing instance.
       ''' The returned list therefore holds new objects, not the original references.
       ''' </summary>
       Public Function Copy() As TransactionSupplyOrderDetailImportList
           Dim newList As New TransactionSupplyOrderDetailImportList
           For Each item As TransactionSupplyOrderDetailImport In Me
               newList.Add(New TransactionSupplyOrderDetailImport(item))
           Next
           Return newList
       End Function

#End Region

End Class

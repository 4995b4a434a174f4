' Holds TransactionSupplyOrderImport items loaded from an IDataReader or from another collection.
' The list can be turned into an EntityBase list, wrapped in a data reader using the element
' type's ReaderPropertyInformation, or copied element by element.
Option Strict On
Option Explicit On
Option Infer Off


<Serializable()> _
Public Class TransactionSupplyOrderImportList
	Inherits System.Collections.Generic.List(Of TransactionSupplyOrderImport)


#Region "Constructors"

	Public Sub New()
		MyBase.New()
	End Sub


	Public Sub New(ByVal collection As IEnumerable(Of TransactionSupplyOrderImport))
		MyBase.New(collection)
	End Sub


	Public Sub New(ByVal reader As System.Data.IDataReader)
		Me.New(reader, True)
	End Sub


	''' <summary>
	''' Elements are built with False so the reader stays open across Read calls. The Finally closes
	''' it only when closeAfterRead is True and it is still open, including when a constructor
	''' throws.
	''' </summary>
	Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read
				Me.Add(New TransactionSupplyOrderImport(reader, False))
			End While
		Finally
			If Not reader.IsClosed AndAlso closeAfterRead Then reader.Close()
		End Try
	End Sub

#End Region


#Region "Methods"

	Public Overloads Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
		Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
	End Function

#End Region


#Region "Reader"

	Public Overloads Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSupplyOrderImport)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSupplyOrderImport)(Me, TransactionSupplyOrderImport.ReaderPropertyInformation)
	End Function

#End Region

#Region "Copy"

       ''' <summary>
       ''' Each element is rebuilt through the constructor that takes an existing instance, so the
       ''' two lists do not share element references.
       ''' </summary>
       Public Function Copy() As TransactionSupplyOrderImportList
           Dim newList As New TransactionSupplyOrderImportList
           For Each item As TransactionSupplyOrderImport In Me
               newList.Add(New TransactionSupplyOrderImport(item))
           Next
           Return newList
       End Function

#End Region

End Class

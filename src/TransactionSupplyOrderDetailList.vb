' Collects TransactionSupplyOrderDetail items from an IDataReader, a DataTable or another
' collection. It exposes them as an EntityBase list, or as a data reader described by the element
' type's ReaderPropertyInformation.
Option Strict On
Option Explicit On
Option Infer Off

<Serializable()> _
Public Class TransactionSupplyOrderDetailList
	Inherits System.Collections.Generic.List(Of TransactionSupplyOrderDetail)


#Region "Constructors"

	Public Sub New()
		MyBase.New()
	End Sub


	Public Sub New(ByVal collection As IEnumerable(Of TransactionSupplyOrderDetail))
		MyBase.New(collection)
	End Sub


	''' <summary>
	''' The single-argument form closes the reader once every record has been read.
	''' </summary>
	Public Sub New(ByVal reader As System.Data.IDataReader)
		Me.New(reader, True)
	End Sub


	Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read
				Me.Add(New TransactionSupplyOrderDetail(reader, False))
			End While
		Finally
			' Runs even when an element constructor throws, and closes the reader only if the
			' caller asked for it and it is still open.
			If Not reader.IsClosed AndAlso closeAfterRead Then reader.Close()
		End Try
	End Sub


	Public Sub New(ByVal table As System.Data.DataTable)
		For Each row As System.Data.DataRow In table.Rows
			Me.Add(New TransactionSupplyOrderDetail(row))
		Next
	End Sub

#End Region


#Region "Methods"

	Public Overloads Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
		' Array covariance lets the element array feed the EntityBase list; the new list shares
		' the same element references.
		Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
	End Function

#End Region


#Region "Reader"

	Public Overloads Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSupplyOrderDetail)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSupplyOrderDetail)(Me, TransactionSupplyOrderDetail.ReaderPropertyInformation)
	End Function

#End Region

End Class

Option Strict On
Imports Brinofen.Common.Extensions
Imports Brinofen.Common.Interfaces

''' <summary>
''' Generated list for <see cref="SalesSummaryHO" />.
''' </summary>
<Serializable()> _
Public Class SalesSummaryHOList
	Inherits List(Of SalesSummaryHO)

#Region "Public Sub New"

	Public Sub New()
		MyBase.New()
	End Sub


	''' <summary>
	''' Initializes a new instance of the <see cref="SalesSummaryHOList" /> class.
	''' </summary>
	Public Sub New(ByVal reader As System.Data.IDataReader)
		' Callers using this overload hand over the reader; it is always closed once every row is
		' read.
		Me.New(reader, True)
	End Sub


	''' <summary>
	''' Initializes a new instance of the <see cref="SalesSummaryHOList" /> class.
	''' </summary>
	Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
		MyBase.New()
		' Reading continues until Read returns False, so an empty result gives an empty list.
		Try
			Do While reader.Read
				Me.Add(New SalesSummaryHO(reader, False))
			Loop
		Finally
			' When closeAfterRead is False the caller keeps ownership and must close the reader. An
			' already closed reader is left alone.
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub


	''' <summary>
	''' Initializes a new instance of the <see cref="SalesSummaryHOList" /> class.
	''' </summary>
	Public Sub New(ByVal table As System.Data.DataTable)
		MyBase.New()
		For Each row As System.Data.DataRow in table.Rows
			Me.Add(New SalesSummaryHO(row))
		Next
	End Sub


#End Region

#Region "Public Methods"

	''' <summary>
	''' Converts this strongly typed list to a generic IEntityBase list, for use in 
	''' methods that cannot take a strongly typed list.
	''' </summary>
	''' <returns>a generic list of <see cref="Brinofen.Common.Domain.EntityBase" ></see></returns>
	Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase )
		' Only the list is new; its items are the same objects as in this list.
		Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
	End Function


	''' <summary>
	''' Gets a <see cref="RENVATEC.Utilities.MxBusinessObjectDataReader" />  that uses a collection of 
	''' any Brinofen BusinessObject as its data source.
	''' </summary>
	''' <returns>list of Brinofen BusinessObjects coerced to IDataReader</returns>
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesSummaryHO)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesSummaryHO)(Me, SalesSummaryHO.ReaderPropertyInformation())
	End Function

#End Region

End Class

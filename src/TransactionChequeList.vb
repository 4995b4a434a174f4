' A serializable list of TransactionCheque filled from every row of an IDataReader, which is
' closed afterwards, or from every row of a DataTable, and widenable to an MxBusinessObject list.
Imports System.Collections.Generic
Imports RENVATEC.Utilities

#Region " TransactionChequeList "

<Serializable()> _
Public Class TransactionChequeList
	Inherits List(Of TransactionCheque)

#Region " Constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		MyBase.New()
		While reader.Read
			' False stops TransactionCheque from closing the reader after this row, before the
			' loop's next Read.
			Me.Add(New TransactionCheque(reader, False))
		End While
		If Not reader.IsClosed Then
			reader.Close()
		End If
	End Sub

       Public Sub New(ByVal table As DataTable)
           MyBase.New()
           For Each row As DataRow In table.Rows
               Me.Add(New TransactionCheque(row))
           Next
       End Sub

#End Region

	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(Me.ToArray)
	End Function

End Class

#End Region

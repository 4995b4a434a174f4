' A serializable list of group totals rows read from an IDataReader, which is closed afterwards,
' and widenable to an MxBusinessObject list.
Imports System.Collections.Generic
Imports RENVATEC.Utilities

#Region " TransactionCashAccountability_GroupTotalsList "

<Serializable()> _
Public Class TransactionCashAccountability_GroupTotalsList
	Inherits List(Of TransactionCashAccountability_GroupTotals)

#Region " Constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		MyBase.New()
		While reader.Read
			' False keeps the per-row constructor from closing the reader before the next Read.
			Me.Add(New TransactionCashAccountability_GroupTotals(reader, False))
		End While
		If Not reader.IsClosed Then
			reader.Close()
		End If
	End Sub

#End Region

	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(Me.ToArray)
	End Function

End Class

#End Region

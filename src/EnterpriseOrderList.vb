' Loads enterprise orders from a data reader or an existing sequence. It can also return a
' base-typed snapshot, a reader over its items, or a copy built by cloning each order.
Imports System.Collections.Generic
Imports System
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EnterpriseOrderList
	Inherits List(Of EnterpriseOrder)

#Region " Constructor Region "

	Public Sub New()
	End Sub

	Public Sub New(collection As IEnumerable(Of EnterpriseOrder))

		' List(Of T) copies the sequence's elements into this list and throws
		' ArgumentNullException when collection is Nothing.
		MyBase.new(collection)

	End Sub

	Public Sub New(reader As System.Data.IDataReader)

		Me.New(reader, True)

	End Sub

	''' <summary>
	''' The Finally closes the reader only when closeAfterRead is set and the reader is still open,
	''' and it runs even if building a row throws.
	''' </summary>
	Public Sub New(reader As System.Data.IDataReader, closeAfterRead As Boolean)

		Try
			While reader.Read()
				MyBase.Add(New EnterpriseOrder(reader, False))
			End While
		Finally
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try

	End Sub

#End Region

#Region " ToBaseList "

	Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
		Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray())
	End Function
#End Region

#Region " CreateReader Method "
	Public Function CreateReader() As MxBusinessObjectDataReader(Of EnterpriseOrder)
		' The reader is given this list and the column set from
		' EnterpriseOrder.ReaderPropertyInformation.
		Return New MxBusinessObjectDataReader(Of EnterpriseOrder)(CType(Me, IList(Of EnterpriseOrder)), EnterpriseOrder.ReaderPropertyInformation())
	End Function
#End Region

	Public Function Copy() As EnterpriseOrderList

		Dim result As New EnterpriseOrderList()
		For Each obj As EnterpriseOrder In Me
			' Each order is rebuilt through the EnterpriseOrder copy constructor instead of being
			' added by reference.
			result.Add(New EnterpriseOrder(obj))
		Next

		Return result

	End Function

End Class

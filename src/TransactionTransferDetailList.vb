Imports Brinofen.Common.Exceptions
Imports System.Web
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.Validation

''' <summary>
''' List of TransactionTransferDetail records. It can be loaded from a result set and read back
''' through CreateReader.
''' </summary>
<Serializable()> _
Public Class TransactionTransferDetailList
	Inherits Generic.List(Of TransactionTransferDetail)

#Region " Constructors "

	''' <summary>
	''' Creates a new, empty <see cref="TransactionTransferDetailList"/> instance.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Creates a new <see cref="TransactionTransferDetailList"/> instance containing the items from the specified collection of <see cref="TransactionTransferDetail"/> objects.
	''' </summary>
	''' <param name="collection"></param>
	Public Sub New(ByVal collection As IEnumerable(Of TransactionTransferDetail))
		MyBase.New(collection)
	End Sub

	''' <summary>
	''' Creates a new <see cref="TransactionTransferDetailList"/> instance containing the data loaded from the specified <see cref="IDataReader"/>.
	''' </summary>
	''' <param name="reader">IDataReader containing the data to load for the TransactionTransferDetailList.</param>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Creates a new <see cref="TransactionTransferDetailList"/> instance containing the data loaded from the specified <see cref="IDataReader"/>.
	''' </summary>
	''' <param name="reader">IDataReader containing the data to load for the TransactionTransferDetailList.</param>
	''' <param name="closeAfterRead">If True, the DataReader will be Closed after the read; if False, the DataReader will be advanced to the Next row after the read.</param>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Each item is built with closeAfterRead False, so it reads only the current row and
		' leaves the shared reader open for the next Read. An empty result set gives an empty
		' list.
		Try
			Do While reader.Read()
				Me.Add(New TransactionTransferDetail(reader, False))
			Loop
		Finally
			' The loop ends only when Read returns False, so the reader is past its last row here.
			' With closeAfterRead False it stays open for the caller to close.
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

#End Region

#Region " Methods "

	''' <summary>
	''' Returns a Generic List(Of EntityBase) containing the items from the current instance of <see cref="TransactionTransferDetailList"/>.
	''' </summary>
	''' <returns></returns>
	Public Function ToBaseList() As List(Of EntityBase)
		' Items are not copied. The new list holds the same object references, typed as
		' EntityBase.
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

#End Region

#Region " Public Interface "

	''' <summary>
	''' Returns a new <see cref="MxBusinessObjectDataReader(Of TransactionTransferDetail)"/> object containing the data from the current instance of BusinessObjectList.
	''' </summary>
	''' <returns></returns>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionTransferDetail)
		Return New MxBusinessObjectDataReader(Of TransactionTransferDetail)(Me, TransactionTransferDetail.ReaderPropertyInformation)
	End Function

	''' <summary>
	''' Unlike ToBaseList, every item passes through the TransactionTransferDetail(item)
	''' constructor, so the new list holds new objects rather than these references.
	''' </summary>
	Public Function Copy() As TransactionTransferDetailList
		Dim copyList As New TransactionTransferDetailList
		For Each item As TransactionTransferDetail In Me
			copyList.Add(New TransactionTransferDetail(item))
		Next
		Return copyList
	End Function

#End Region

End Class

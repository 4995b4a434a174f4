Imports Brinofen.Common.Exceptions
Imports System.Web
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.Validation

<Serializable()> _
Public Class GroupUserList
	Inherits Generic.List(Of GroupUser)

#Region " Constructors "

	''' <summary>
	''' Creates a new, empty <see cref="GroupUserList"/> instance.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Creates a new <see cref="GroupUserList"/> instance containing the items from the specified collection of <see cref="GroupUser"/> objects.
	''' </summary>
	''' <param name="collection"></param>
	Public Sub New(ByVal collection As IEnumerable(Of GroupUser))
		MyBase.New(collection)
	End Sub

	''' <summary>
	''' Creates a new <see cref="GroupUserList"/> instance containing the data loaded from the specified <see cref="IDataReader"/>.
	''' </summary>
	''' <param name="reader">IDataReader containing the data to load for the GroupUserList.</param>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Creates a new <see cref="GroupUserList"/> instance containing the data loaded from the specified <see cref="IDataReader"/>.
	''' </summary>
	''' <param name="reader">IDataReader containing the data to load for the GroupUserList.</param>
	''' <param name="closeAfterRead">If True, the DataReader will be Closed after the read; if False, the DataReader will be advanced to the Next row after the read.</param>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			Do While reader.Read()
				' Each GroupUser reads one row without closing, leaving the reader open for the
				' next Read. An empty result gives an empty list.
				Me.Add(New GroupUser(reader, False))
			Loop
		Finally
			' On exit the reader is exhausted. With closeAfterRead False it stays open for the
			' caller.
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Function ToBaseList() As List(Of EntityBase)
		' The new list shares the same GroupUser references, typed as EntityBase.
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

#End Region

#Region " Public Interface "

	''' <summary>
	''' Returns a new <see cref="MxBusinessObjectDataReader(Of GroupUser)"/> object containing the data from the current instance of BusinessObjectList.
	''' </summary>
	''' <returns></returns>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of GroupUser)
		' The column set is every GroupUser property, taken from ReaderPropertyInformation.
		Return New MxBusinessObjectDataReader(Of GroupUser)(Me, GroupUser.ReaderPropertyInformation)
	End Function

#End Region

End Class

' Loads CustomerProfile rows from a data reader into a list, and turns the list into other shapes:
' a base-entity list, a business-object data reader over the same items, or a new list of items
' built from each existing one. The reader constructor runs the read loop itself, so each item is
' built without closing the reader.
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports RENVATEC.Utilities

<Serializable()> _
Public Class CustomerProfileList
	Inherits List(Of CustomerProfile)

#Region ".   Constructors   "

	Sub New()

	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Items are added in reader order. The Finally closes the reader only when closeAfterRead is
	''' True and it is still open, even if building an item throws.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read()
				Me.Add(New CustomerProfile(reader, closeAfterRead:=False))
			End While
		Finally
			If Not reader.IsClosed Then
				If closeAfterRead Then reader.Close()
			End If
		End Try
	End Sub


#End Region

#Region ".   Methods   "

	Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
		Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
	End Function


#End Region

#Region ".   Services   "

#Region ".   Create Data Reader   "

	Public Function CreateReader() As MxBusinessObjectDataReader(Of CustomerProfile)
		Return New MxBusinessObjectDataReader(Of CustomerProfile)(Me, CustomerProfile.ReaderPropertyInformation)
	End Function

#End Region

#Region ".   Copy   "

	Public Function Copy() As CustomerProfileList
		Dim target As New CustomerProfileList
		For Each item As CustomerProfile In Me
			target.Add(New CustomerProfile(item))
		Next
		Return target
	End Function

#End Region

#End Region

End Class '.   CustomerProfileList   ################################################################

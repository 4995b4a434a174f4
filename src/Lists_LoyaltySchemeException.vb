' Builds LoyaltySchemeExceptionClass objects from IDataReader rows, one per row. They go into
' either a plain list that allows repeated keys or a collection indexed by each item's Long Key.
' Both containers expose their items again through an MxBusinessObjectDataReader and copy
' themselves item by item. The keyed type adds duplicate-skipping bulk adds, a lookup with a
' fallback and in-place replacement.
Imports System.Collections.ObjectModel
Imports Brinofen.Common.DataStorage
Imports RENVATEC.Utilities

<System.Serializable> Public Class LoyaltySchemeExceptionClassList
	Inherits List(Of Brinofen.BusinessObjects.LoyaltySchemeExceptionClass)

	Public Sub New()
		MyBase.new
	End Sub

	''' <summary>
	''' Reading stops when Read returns False, so an empty reader gives an empty list.
	''' closeAfterRead defaults to True, so a caller must pass False to keep using the reader
	''' afterwards.
	''' </summary>
	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		Try
			While (reader.Read)
				Me.Add(New LoyaltySchemeExceptionClass(reader, False))
			End While
		Finally
			If reader.IsClosed = False Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(ToArray)
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeExceptionClass)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeExceptionClass)(Me, LoyaltySchemeExceptionClass.ReaderPropertyInformation)
	End Function

	Public Function Copy() As LoyaltySchemeExceptionClassList

		Dim newCol As New LoyaltySchemeExceptionClassList

		For Each oItem In Me
			newCol.Add(New LoyaltySchemeExceptionClass(oItem))
		Next

		Return newCol
	End Function

End Class

''' <summary>
''' LoyaltySchemeExceptionClass Collection
''' </summary>
<System.Serializable> Public Class LoyaltySchemeExceptionClassCollection
	Inherits KeyedCollection(Of Long, Brinofen.BusinessObjects.LoyaltySchemeExceptionClass)

	Public Sub New()
		MyBase.new
	End Sub

	Protected Overrides Function GetKeyForItem(item As Brinofen.BusinessObjects.LoyaltySchemeExceptionClass) As Long
		Return item.Key
	End Function

	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		Try
			While (reader.Read)
				' Add throws ArgumentException when two rows share a Key. The Finally below still
				' closes the reader before that exception propagates.
				Me.Add(New LoyaltySchemeExceptionClass(reader, False))
			End While
		Finally
			If reader.IsClosed = False Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeExceptionClass)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeExceptionClass)(Me, LoyaltySchemeExceptionClass.ReaderPropertyInformation)
	End Function

	Public Overloads Sub AddRange(rangeToAdd As IList(Of LoyaltySchemeExceptionClass))
		' The first item per key wins. Keys already stored, or seen earlier in rangeToAdd, are
		' skipped rather than making Add throw.
		For Each oItem In rangeToAdd
			If Not Me.Contains(oItem.Key) Then
				Me.Add(oItem)
			End If
		Next
	End Sub

	Public Overloads Sub TryGetValue(key As Long, ByRef value As Brinofen.BusinessObjects.LoyaltySchemeExceptionClass, Optional defaultValue As Brinofen.BusinessObjects.LoyaltySchemeExceptionClass = Nothing)
		If Me.Contains(key) Then
			value = Me(key)
		Else
			value = defaultValue
		End If
	End Sub

	Public Overloads Sub ChangeItem(index As Integer, item As Brinofen.BusinessObjects.LoyaltySchemeExceptionClass)
		' SetItem replaces the item at index and updates the key lookup. An index outside 0 to
		' Count-1 throws ArgumentOutOfRangeException, and a Key already held by a different item
		' throws ArgumentException.
		Me.SetItem(index, item)
	End Sub

	Public Overloads Sub ChangeItem(item As Brinofen.BusinessObjects.LoyaltySchemeExceptionClass)
		' The item must already be in the collection as IndexOf finds it. Otherwise index is -1
		' and SetItem throws ArgumentOutOfRangeException.
		Dim index As Integer = Me.Items.IndexOf(item)
		Me.SetItem(index, item)
	End Sub

	Public Function Copy() As LoyaltySchemeExceptionClassCollection

		Dim newCol As New LoyaltySchemeExceptionClassCollection

		For Each oItem In Me
			newCol.Add(New LoyaltySchemeExceptionClass(oItem))
		Next

		Return newCol
	End Function

End Class

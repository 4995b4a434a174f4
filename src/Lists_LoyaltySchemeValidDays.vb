' Builds LoyaltySchemeValidDaysClass objects from IDataReader rows and holds them in a plain list
' or in a collection keyed by each item's Long Key. Both can turn their contents back into an
' MxBusinessObjectDataReader and produce copies whose items are rebuilt one by one. The keyed type
' adds a fallback lookup, bulk adds that skip keys already present, and replacement by index or by
' the item itself.
Imports System.Collections.ObjectModel
Imports Brinofen.Common.DataStorage
Imports RENVATEC.Utilities

<System.Serializable> Public Class LoyaltySchemeValidDaysClassList
	Inherits List(Of Brinofen.BusinessObjects.LoyaltySchemeValidDaysClass)

	Public Sub New()
		MyBase.new
	End Sub

	''' <summary>
	''' Each row becomes one item through the item constructor, with False passed as its second
	''' argument. Reading ends when Read returns False.
	''' </summary>
	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		Try
			While (reader.Read)
				Me.Add(New LoyaltySchemeValidDaysClass(reader, False))
			End While
		Finally
			' Closing happens in Finally, so a failure while building an item still closes the
			' reader. A False closeAfterRead leaves the reader open for the caller.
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

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeValidDaysClass)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeValidDaysClass)(Me, LoyaltySchemeValidDaysClass.ReaderPropertyInformation)
	End Function

	Public Function Copy() As LoyaltySchemeValidDaysClassList

		Dim newCol As New LoyaltySchemeValidDaysClassList

		For Each oItem In Me
			' The copy holds new instances made by the item type's copying constructor, in the
			' same order as this list.
			newCol.Add(New LoyaltySchemeValidDaysClass(oItem))
		Next

		Return newCol
	End Function

End Class

''' <summary>
''' LoyaltySchemeValidDaysClass Collection
''' </summary>
<System.Serializable> Public Class LoyaltySchemeValidDaysClassCollection
	Inherits KeyedCollection(Of Long, Brinofen.BusinessObjects.LoyaltySchemeValidDaysClass)

	Public Sub New()
		MyBase.new
	End Sub

	Protected Overrides Function GetKeyForItem(item As Brinofen.BusinessObjects.LoyaltySchemeValidDaysClass) As Long
		Return item.Key
	End Function

	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		Try
			While (reader.Read)
				Me.Add(New LoyaltySchemeValidDaysClass(reader, False))
			End While
		Finally
			If reader.IsClosed = False Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeValidDaysClass)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeValidDaysClass)(Me, LoyaltySchemeValidDaysClass.ReaderPropertyInformation)
	End Function

	Public Overloads Sub AddRange(rangeToAdd As IList(Of LoyaltySchemeValidDaysClass))
		For Each oItem In rangeToAdd
			' Skipping keys already present lets overlapping ranges be merged without Add
			' throwing. For example, keys 1, 2 plus incoming 2, 3 end as 1, 2, 3, with the
			' original 2 kept.
			If Not Me.Contains(oItem.Key) Then
				Me.Add(oItem)
			End If
		Next
	End Sub

	Public Overloads Sub TryGetValue(key As Long, ByRef value As Brinofen.BusinessObjects.LoyaltySchemeValidDaysClass, Optional defaultValue As Brinofen.BusinessObjects.LoyaltySchemeValidDaysClass = Nothing)
		If Me.Contains(key) Then
			value = Me(key)
		Else
			' If the key is missing, value becomes defaultValue, which is Nothing when omitted.
			value = defaultValue
		End If
	End Sub

	Public Overloads Sub ChangeItem(index As Integer, item As Brinofen.BusinessObjects.LoyaltySchemeValidDaysClass)
		' SetItem also updates the key lookup. A Key already held by another item throws
		' ArgumentException, and an index outside 0 to Count-1 throws ArgumentOutOfRangeException.
		Me.SetItem(index, item)
	End Sub

	Public Overloads Sub ChangeItem(item As Brinofen.BusinessObjects.LoyaltySchemeValidDaysClass)
		Dim index As Integer = Me.Items.IndexOf(item)
		Me.SetItem(index, item)
	End Sub

	Public Function Copy() As LoyaltySchemeValidDaysClassCollection

		Dim newCol As New LoyaltySchemeValidDaysClassCollection

		For Each oItem In Me
			newCol.Add(New LoyaltySchemeValidDaysClass(oItem))
		Next

		Return newCol
	End Function

End Class

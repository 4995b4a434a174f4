' Builds LoyaltySchemeExceptionCategoryClass objects from IDataReader rows and stores them in one
' of two containers. The first is a plain list; the second is a collection indexed by each item's
' String Key. Both can expose their items again as an MxBusinessObjectDataReader built from the
' item type's ReaderPropertyInformation, and both can copy themselves item by item. The keyed type
' skips duplicates on bulk add, looks up with a fallback and replaces items in place.
Imports System.Collections.ObjectModel
Imports Brinofen.Common.DataStorage
Imports RENVATEC.Utilities

<System.Serializable> Public Class LoyaltySchemeExceptionCategoryClassList
	Inherits List(Of Brinofen.BusinessObjects.LoyaltySchemeExceptionCategoryClass)

	Public Sub New()
		MyBase.new
	End Sub

	''' <summary>
	''' Each row yields one item and an empty reader gives an empty list. The reader is closed
	''' afterwards unless closeAfterRead is False, even if an item fails to build.
	''' </summary>
	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		Try
			While (reader.Read)
				Me.Add(New LoyaltySchemeExceptionCategoryClass(reader, False))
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

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeExceptionCategoryClass)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeExceptionCategoryClass)(Me, LoyaltySchemeExceptionCategoryClass.ReaderPropertyInformation)
	End Function

	Public Function Copy() As LoyaltySchemeExceptionCategoryClassList

		Dim newCol As New LoyaltySchemeExceptionCategoryClassList

		For Each oItem In Me
			newCol.Add(New LoyaltySchemeExceptionCategoryClass(oItem))
		Next

		Return newCol
	End Function

End Class

''' <summary>
''' LoyaltySchemeExceptionCategoryClass Collection
''' </summary>
<System.Serializable> Public Class LoyaltySchemeExceptionCategoryClassCollection
	Inherits KeyedCollection(Of String, Brinofen.BusinessObjects.LoyaltySchemeExceptionCategoryClass)

	Public Sub New()
		MyBase.new
	End Sub

	''' <summary>
	''' String keys use the default comparer, so lookups are case-sensitive: "A" and "a" are
	''' separate keys. Contains, used by AddRange and TryGetValue, throws ArgumentNullException for
	''' a Nothing key.
	''' </summary>
	Protected Overrides Function GetKeyForItem(item As Brinofen.BusinessObjects.LoyaltySchemeExceptionCategoryClass) As String
		Return item.Key
	End Function

	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		Try
			While (reader.Read)
				' Two rows with the same Key make Add throw ArgumentException. The Finally still
				' runs and closes the reader.
				Me.Add(New LoyaltySchemeExceptionCategoryClass(reader, False))
			End While
		Finally
			If reader.IsClosed = False Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeExceptionCategoryClass)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeExceptionCategoryClass)(Me, LoyaltySchemeExceptionCategoryClass.ReaderPropertyInformation)
	End Function

	Public Overloads Sub AddRange(rangeToAdd As IList(Of LoyaltySchemeExceptionCategoryClass))
		' Duplicates are skipped, not replaced. If the collection holds "X" and rangeToAdd brings
		' "X" and "Y", only "Y" is added and the stored "X" is kept.
		For Each oItem In rangeToAdd
			If Not Me.Contains(oItem.Key) Then
				Me.Add(oItem)
			End If
		Next
	End Sub

	Public Overloads Sub TryGetValue(key As String, ByRef value As Brinofen.BusinessObjects.LoyaltySchemeExceptionCategoryClass, Optional defaultValue As Brinofen.BusinessObjects.LoyaltySchemeExceptionCategoryClass = Nothing)
		' Contains and the indexer each look the key up, so a found key costs two lookups.
		If Me.Contains(key) Then
			value = Me(key)
		Else
			value = defaultValue
		End If
	End Sub

	Public Overloads Sub ChangeItem(index As Integer, item As Brinofen.BusinessObjects.LoyaltySchemeExceptionCategoryClass)
		Me.SetItem(index, item)
	End Sub

	Public Overloads Sub ChangeItem(item As Brinofen.BusinessObjects.LoyaltySchemeExceptionCategoryClass)
		Dim index As Integer = Me.Items.IndexOf(item)
		Me.SetItem(index, item)
	End Sub

	Public Function Copy() As LoyaltySchemeExceptionCategoryClassCollection

		Dim newCol As New LoyaltySchemeExceptionCategoryClassCollection

		For Each oItem In Me
			' New instances come from the item type's copying constructor, so the copy is filled
			' by adding them in this collection's order.
			newCol.Add(New LoyaltySchemeExceptionCategoryClass(oItem))
		Next

		Return newCol
	End Function

End Class

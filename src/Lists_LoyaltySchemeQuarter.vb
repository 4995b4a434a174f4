' Builds LoyaltySchemeQuarterClass objects from IDataReader rows into either a plain list or a
' collection keyed by each item's Long Key. Both expose their items through an
' MxBusinessObjectDataReader that pairs them with the item type's ReaderPropertyInformation. Both
' can also copy themselves by rebuilding every item. Only the keyed type refuses repeated keys,
' and it offers a fallback lookup, duplicate-skipping bulk adds and in-place replacement.
Imports System.Collections.ObjectModel
Imports Brinofen.Common.DataStorage
Imports RENVATEC.Utilities

<System.Serializable> Public Class LoyaltySchemeQuarterClassList
	Inherits List(Of Brinofen.BusinessObjects.LoyaltySchemeQuarterClass)

	Public Sub New()
		MyBase.new
	End Sub

	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		Try
			While (reader.Read)
				Me.Add(New LoyaltySchemeQuarterClass(reader, False))
			End While
		Finally
			' This runs whether or not reading succeeded. The reader is closed only if it is still
			' open and closeAfterRead is True, which is the default.
			If reader.IsClosed = False Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		' The returned list is new but holds the same item instances, typed as MxBusinessObject.
		Return New List(Of MxBusinessObject)(ToArray)
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeQuarterClass)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeQuarterClass)(Me, LoyaltySchemeQuarterClass.ReaderPropertyInformation)
	End Function

	Public Function Copy() As LoyaltySchemeQuarterClassList

		Dim newCol As New LoyaltySchemeQuarterClassList

		For Each oItem In Me
			newCol.Add(New LoyaltySchemeQuarterClass(oItem))
		Next

		Return newCol
	End Function

End Class

''' <summary>
''' LoyaltySchemeQuarterClass Collection
''' </summary>
<System.Serializable> Public Class LoyaltySchemeQuarterClassCollection
	Inherits KeyedCollection(Of Long, Brinofen.BusinessObjects.LoyaltySchemeQuarterClass)

	Public Sub New()
		MyBase.new
	End Sub

	Protected Overrides Function GetKeyForItem(item As Brinofen.BusinessObjects.LoyaltySchemeQuarterClass) As Long
		Return item.Key
	End Function

	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		Try
			While (reader.Read)
				' Rows sharing a Key make Add throw ArgumentException. The reader is still closed
				' by the Finally.
				Me.Add(New LoyaltySchemeQuarterClass(reader, False))
			End While
		Finally
			If reader.IsClosed = False Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeQuarterClass)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeQuarterClass)(Me, LoyaltySchemeQuarterClass.ReaderPropertyInformation)
	End Function

	Public Overloads Sub AddRange(rangeToAdd As IList(Of LoyaltySchemeQuarterClass))
		For Each oItem In rangeToAdd
			' An item is added only when its Key is absent, so the first of several equal keys is
			' kept and later ones are dropped silently.
			If Not Me.Contains(oItem.Key) Then
				Me.Add(oItem)
			End If
		Next
	End Sub

	Public Overloads Sub TryGetValue(key As Long, ByRef value As Brinofen.BusinessObjects.LoyaltySchemeQuarterClass, Optional defaultValue As Brinofen.BusinessObjects.LoyaltySchemeQuarterClass = Nothing)
		If Me.Contains(key) Then
			' Contains guards the indexer, which would otherwise throw KeyNotFoundException for a
			' missing key.
			value = Me(key)
		Else
			value = defaultValue
		End If
	End Sub

	Public Overloads Sub ChangeItem(index As Integer, item As Brinofen.BusinessObjects.LoyaltySchemeQuarterClass)
		Me.SetItem(index, item)
	End Sub

	Public Overloads Sub ChangeItem(item As Brinofen.BusinessObjects.LoyaltySchemeQuarterClass)
		' The item must already be stored as IndexOf finds it. If it is not, index is -1 and
		' SetItem throws ArgumentOutOfRangeException.
		Dim index As Integer = Me.Items.IndexOf(item)
		Me.SetItem(index, item)
	End Sub

	Public Function Copy() As LoyaltySchemeQuarterClassCollection

		Dim newCol As New LoyaltySchemeQuarterClassCollection

		For Each oItem In Me
			newCol.Add(New LoyaltySchemeQuarterClass(oItem))
		Next

		Return newCol
	End Function

End Class

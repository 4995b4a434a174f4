' Builds LoyaltyRewardsVoucherClass objects from IDataReader rows, one object per row. It offers
' two containers: a plain list, and a collection keyed by each item's Long Key. Both can hand
' their items back out as an MxBusinessObjectDataReader and can copy themselves item by item. Only
' the keyed type rejects or skips repeated keys.
Imports System.Collections.ObjectModel
Imports Brinofen.Common.DataStorage
Imports RENVATEC.Utilities

<System.Serializable> Public Class LoyaltyRewardsVoucherClassList
	Inherits List(Of Brinofen.BusinessObjects.LoyaltyRewardsVoucherClass)

	Public Sub New()
		MyBase.new
	End Sub

	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		Try
			While (reader.Read)
				Me.Add(New LoyaltyRewardsVoucherClass(reader, False))
			End While
		Finally
			' This Finally runs even when building an item throws, so the reader is still closed
			' on failure while the exception leaves the constructor. A reader that is already
			' closed is left alone.
			If reader.IsClosed = False Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	''' <summary>
	''' ToArray takes a snapshot, so the returned list holds the same item instances. Adding to or
	''' removing from the returned list leaves this list unchanged.
	''' </summary>
	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(ToArray)
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltyRewardsVoucherClass)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltyRewardsVoucherClass)(Me, LoyaltyRewardsVoucherClass.ReaderPropertyInformation)
	End Function

	Public Function Copy() As LoyaltyRewardsVoucherClassList

		Dim newCol As New LoyaltyRewardsVoucherClassList

		For Each oItem In Me
			' Each element goes through the item type's constructor that takes an existing item,
			' so the copy holds new instances in the same order.
			newCol.Add(New LoyaltyRewardsVoucherClass(oItem))
		Next

		Return newCol
	End Function

End Class

''' <summary>
''' LoyaltyRewardsVoucherClass Collection
''' </summary>
<System.Serializable> Public Class LoyaltyRewardsVoucherClassCollection
	Inherits KeyedCollection(Of Long, Brinofen.BusinessObjects.LoyaltyRewardsVoucherClass)

	Public Sub New()
		MyBase.new
	End Sub

	Protected Overrides Function GetKeyForItem(item As Brinofen.BusinessObjects.LoyaltyRewardsVoucherClass) As Long
		Return item.Key
	End Function

	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		Try
			While (reader.Read)
				Me.Add(New LoyaltyRewardsVoucherClass(reader, False))
			End While
		Finally
			If reader.IsClosed = False Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltyRewardsVoucherClass)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltyRewardsVoucherClass)(Me, LoyaltyRewardsVoucherClass.ReaderPropertyInformation)
	End Function

	''' <summary>
	''' An item whose Key is already present is skipped instead of making Add throw, whether that
	''' key was stored before or appeared earlier in rangeToAdd. For example, an existing key 5 with
	''' incoming keys 5, 7, 7 adds just one 7.
	''' </summary>
	Public Overloads Sub AddRange(rangeToAdd As IList(Of LoyaltyRewardsVoucherClass))
		For Each oItem In rangeToAdd
			If Not Me.Contains(oItem.Key) Then
				Me.Add(oItem)
			End If
		Next
	End Sub

	''' <summary>
	''' A missing key sets value to defaultValue, which is Nothing if omitted. Nothing is returned
	''' to say whether the key was found.
	''' </summary>
	Public Overloads Sub TryGetValue(key As Long, ByRef value As Brinofen.BusinessObjects.LoyaltyRewardsVoucherClass, Optional defaultValue As Brinofen.BusinessObjects.LoyaltyRewardsVoucherClass = Nothing)
		If Me.Contains(key) Then
			value = Me(key)
		Else
			value = defaultValue
		End If
	End Sub

	Public Overloads Sub ChangeItem(index As Integer, item As Brinofen.BusinessObjects.LoyaltyRewardsVoucherClass)
		Me.SetItem(index, item)
	End Sub

	Public Overloads Sub ChangeItem(item As Brinofen.BusinessObjects.LoyaltyRewardsVoucherClass)
		Dim index As Integer = Me.Items.IndexOf(item)
		Me.SetItem(index, item)
	End Sub

	Public Function Copy() As LoyaltyRewardsVoucherClassCollection

		Dim newCol As New LoyaltyRewardsVoucherClassCollection

		For Each oItem In Me
			newCol.Add(New LoyaltyRewardsVoucherClass(oItem))
		Next

		Return newCol
	End Function

End Class

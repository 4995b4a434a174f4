' Builds LoyaltySchemeLevelClass objects from IDataReader rows into a plain list or into a
' collection keyed by each item's Long Key. Both containers expose items as an
' MxBusinessObjectDataReader and copy themselves item by item. The keyed collection also picks a
' level for a points total by sorting its items by SchemeLevel and comparing against each level's
' PointsToUpgrade.
Imports System.Collections.ObjectModel
Imports Brinofen.Common.Domain
Imports Brinofen.Common.DataStorage
Imports Brinofen.Common.DomainTypes

Imports RENVATEC.Utilities

<System.Serializable> Public Class LoyaltySchemeLevelClassList
	Inherits List(Of Brinofen.BusinessObjects.LoyaltySchemeLevelClass)

	Public Sub New()
		MyBase.new
	End Sub

	''' <summary>
	''' The list constructor copies the item references, so the new list shares item instances with
	''' collection.
	''' </summary>
	Public Sub New(collection As IEnumerable(Of LoyaltySchemeLevelClass))
		MyBase.new(collection)
	End Sub

	Public Sub New(reader As IDataReader)
		' Reading without a flag always closes the reader afterwards.
		Me.New(reader, True)
	End Sub

	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		Try
			While (reader.Read)
				Me.Add(New LoyaltySchemeLevelClass(reader, False))
			End While
		Finally
			If reader.IsClosed = False Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	''' <summary>
	''' ToArray snapshots the items, which are then held by a new list typed as EntityBase.
	''' </summary>
	Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
		Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray)
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeLevelClass)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeLevelClass)(Me, LoyaltySchemeLevelClass.ReaderPropertyInformation)
	End Function

	Public Function Copy() As LoyaltySchemeLevelClassList

		Dim newCol As New LoyaltySchemeLevelClassList

		For Each oItem In Me
			newCol.Add(New LoyaltySchemeLevelClass(oItem))
		Next

		Return newCol
	End Function

End Class

''' <summary>
''' LoyaltySchemeLevelClass Collection
''' </summary>
<System.Serializable> Public Class LoyaltySchemeLevelClassCollection
	Inherits KeyedCollection(Of Long, Brinofen.BusinessObjects.LoyaltySchemeLevelClass)

	Public Sub New()
		MyBase.new
	End Sub

	Protected Overrides Function GetKeyForItem(item As Brinofen.BusinessObjects.LoyaltySchemeLevelClass) As Long
		Return item.Key
	End Function

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub

	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		Try
			While (reader.Read)
				Me.Add(New LoyaltySchemeLevelClass(reader, False))
			End While
		Finally
			If reader.IsClosed = False Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeLevelClass)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.LoyaltySchemeLevelClass)(Me, LoyaltySchemeLevelClass.ReaderPropertyInformation)
	End Function

	Public Overloads Sub AddRange(rangeToAdd As IList(Of LoyaltySchemeLevelClass))
		For Each oItem In rangeToAdd
			If Not Me.Contains(oItem.Key) Then
				Me.Add(oItem)
			End If
		Next
	End Sub

	Public Overloads Sub TryGetValue(key As Long, ByRef value As Brinofen.BusinessObjects.LoyaltySchemeLevelClass, Optional defaultValue As Brinofen.BusinessObjects.LoyaltySchemeLevelClass = Nothing)
		If Me.Contains(key) Then
			value = Me(key)
		Else
			value = defaultValue
		End If
	End Sub

	Public Overloads Sub ChangeItem(index As Integer, item As Brinofen.BusinessObjects.LoyaltySchemeLevelClass)
		Me.SetItem(index, item)
	End Sub

	Public Overloads Sub ChangeItem(item As Brinofen.BusinessObjects.LoyaltySchemeLevelClass)
		Dim index As Integer = Me.Items.IndexOf(item)
		Me.SetItem(index, item)
	End Sub

	Public Function Copy() As LoyaltySchemeLevelClassCollection

		Dim newCol As New LoyaltySchemeLevelClassCollection

		For Each oItem In Me
			newCol.Add(New LoyaltySchemeLevelClass(oItem))
		Next

		Return newCol
	End Function

	''' <summary>
	''' Returns the level one step above the last level, in SchemeLevel order, whose nonzero
	''' PointsToUpgrade pointsEarned has reached. For example, take levels 1 (100), 2 (300) and 3
	''' (0). 150 points reaches level 1, so level 2 is returned. 50 points reaches none, giving
	''' level 1. 400 points reaches level 2, giving level 3.
	''' </summary>
	Public Function FindCorrectSchemeLevel(pointsEarned As Double) As LoyaltySchemeLevelClass

		Dim lowestLevel As LoyaltySchemeLevelClass
		Dim highestLevel As LoyaltySchemeLevelClass = Nothing

		' Levels with PointsToUpgrade 0 are never matched. The loop does not stop early, so the
		' last qualifying level in SchemeLevel order wins, even over an earlier level with a
		' larger threshold.
		For Each oLevel As LoyaltySchemeLevelClass In OrderedLevels.Where(Function(l) l.PointsToUpgrade <> 0)

			If pointsEarned >= oLevel.PointsToUpgrade Then

				highestLevel = oLevel

			End If

		Next

		' When no level is reached, the lowest SchemeLevel is returned. First throws
		' InvalidOperationException on an empty collection.
		If highestLevel Is Nothing Then
			lowestLevel = OrderedLevels.First
		Else
			' The strict greater-than skips levels that share highestLevel's SchemeLevel. When no
			' level is higher, highestLevel itself is returned.
			lowestLevel = If(OrderedLevels.Where(Function(l) l.SchemeLevel > highestLevel.SchemeLevel).FirstOrDefault(), highestLevel)
		End If

		Return lowestLevel
	End Function

	''' <summary>
	''' The items are sorted afresh on every access, so each use reflects the current items. OrderBy
	''' is stable, so equal SchemeLevels keep their collection order.
	''' </summary>
	Private ReadOnly Property OrderedLevels() As System.Linq.IOrderedEnumerable(Of LoyaltySchemeLevelClass)
		Get
			Return Me.OrderBy(Function(l) l.SchemeLevel)
		End Get
	End Property

End Class

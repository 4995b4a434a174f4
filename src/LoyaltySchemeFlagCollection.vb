Imports RENVATEC.Utilities
''' <summary>
''' This class consists of a collection of LoyaltySchemeFlag objects,
''' plus code to make it more object-oriented.
''' </summary>
<Serializable()> _
Public Class LoyaltySchemeFlagCollection
	Inherits System.Collections.ObjectModel.KeyedCollection(Of Long, LoyaltySchemeFlag)

#Region "Constructors"

	Public Sub New()
	End Sub

	''' <summary>
	''' The key is read when an item is added or set. A later ID change does not move the item
	''' in the lookup.
	''' </summary>
	Protected Overrides Function GetKeyForItem(item As LoyaltySchemeFlag) As Long
		Return item.Key()
	End Function

	''' <summary>
	''' Constructs a LoyaltySchemeFlag collection from a data reader.
	''' </summary>
	''' <param name="reader"></param>
	''' <param name="closeAfterRead"></param>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

		Try
		While reader.Read()
			' Each row is read without closing the reader so the loop can continue. Add throws
			' ArgumentException for a repeated flag ID, including rows that fall back to
			' Long.MinValue.
			Me.Add(New LoyaltySchemeFlag(reader, False))
		End While

		Finally
		' Closed only when closeAfterRead is True. Otherwise the caller still owns the reader.
		If Not reader.IsClosed Then
			If closeAfterRead Then
				reader.Close()
			End If
		End If
		End Try

	End Sub

#End Region

#Region "Factory Methods"

	''' <summary>
	''' Create a MxBusinessObjectDataReader from the collection.
	''' This is important to avoid having to expose business object
	''' details to the service layer.
	''' </summary>
	''' <returns>IDataReader to pass internal collection to a caller.</returns>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltySchemeFlag)

		Return New MxBusinessObjectDataReader(Of LoyaltySchemeFlag)(CType(Me, Global.System.Collections.Generic.IList(Of LoyaltySchemeFlag)), _
		   LoyaltySchemeFlag.ReaderPropertyInformation())

	End Function

#End Region

#Region "KeyedCollection Methods"

	''' <summary>
	''' Adds all items in collection that don't exist yet in current collection
	''' Use if we don't care what is in the current collection
	''' </summary>
	''' <param name="rangeToAdd"></param>
	Public Overloads Sub AddRange(ByVal rangeToAdd As IList(Of LoyaltySchemeFlag))

		' Items already present and later duplicates within rangeToAdd are skipped without
		' error, so the first item with a given key wins.
		For Each item As LoyaltySchemeFlag In rangeToAdd
			If (Not Me.Contains(item.Key)) Then
				Me.Add(item)
			End If
		Next

	End Sub

	''' <summary>
	''' Attempt to get an item; no exception is thrown if the item is not
	''' present. For use with Option Strict On, pass a defaultValue that is different
	''' from the objects being retrieved. Pass Nothing to ignore defaultValue.
	''' </summary>
	''' <param name="key">Item to retrieve.</param>
	''' <param name="value">The retrieved value.</param>
	''' <param name="defaultValue">The value to return if the item is not present.</param>
	Public Overloads Sub TryGetValue(ByVal key As Long, ByRef value As LoyaltySchemeFlag, Optional ByVal defaultValue As LoyaltySchemeFlag = Nothing)

		If Contains(key) Then
			value = Me(key)
		Else
			value = defaultValue
		End If

	End Sub

	' This is to support UI when only the collection is bound.
	Public Sub ChangeItem(ByVal index As Integer, ByVal item As LoyaltySchemeFlag)
		' SetItem throws if the new item's key already belongs to another entry.
		MyBase.SetItem(index, item)
	End Sub
	Public Sub ChangeItem(ByVal item As LoyaltySchemeFlag)
		' IndexOf returns -1 when the item is not in the list, and SetItem then throws
		' ArgumentOutOfRangeException.
		Dim n As Integer = Me.Items.IndexOf(item)
		MyBase.SetItem(n, item)
	End Sub

#End Region

#Region "Object Copy"

	''' <summary>
	''' Return a new collection of new objects
	''' referring to the same profile versions.
	''' </summary>
	''' <returns>New collection</returns>
	Public Function Copy() As LoyaltySchemeFlagCollection

		' Each flag is rebuilt through the copy constructor, so the keys stay the same while
		' the InternalKey values are new.
		Dim newCollection As New LoyaltySchemeFlagCollection()

		For Each item As LoyaltySchemeFlag In Me
			newCollection.Add(New LoyaltySchemeFlag(item))
		Next

		Return newCollection

	End Function

#End Region

End Class

' Keeps EntityRemittance items indexed by each item's Key, filled row by row from a data reader
' and exposed again as a reader through CreateReader. Add throws on a repeated key, while AddRange
' skips repeats.
Imports System.Data
Imports System.Collections.ObjectModel

#Region " EntityRemittanceCollection Class "

<Serializable()> _
Public Class EntityRemittanceCollection
	Inherits KeyedCollection(Of Long, EntityRemittance)

	#Region " Construction "

	Public Sub New()
		MyBase.New()
	End Sub

	Protected Overrides Function GetKeyForItem(ByVal item As EntityRemittance) As Long
		Return item.Key
	End Function		

	#End Region

	#Region " DataReader "

	''' <summary>
	''' Each row is built with False so the entity leaves the reader open for the next Read; the
	''' Finally closes it only when closeAfterRead is set, even if a row fails.
	''' </summary>
	Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		Try
			While (reader.Read())
				Add(New EntityRemittance(reader, False))
			End While
		Finally
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	' Create a new DataReader for this list
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityRemittance)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityRemittance)(Me, EntityRemittance.ReaderPropertyInformation)
	End Function

	#End Region

	#Region " Methods "

	''' <summary>
	''' The first item with a given key wins; later items with the same key are skipped without
	''' error.
	''' </summary>
	Public Sub AddRange(ByVal rangeToAdd As IList(Of EntityRemittance))
		For Each item As EntityRemittance In rangeToAdd
			If Not (Me.Contains(item.Key)) Then
				Me.Add(item)
			End If
		Next
	End Sub

	''' <summary>
	''' A missing key yields defaultValue instead of throwing.
	''' </summary>
	Public Sub TryGetValue(ByVal key As Long, ByRef value As EntityRemittance, Optional ByVal defaultValue As EntityRemittance = Nothing)
		If Me.Contains(key) Then
			value = Me(key)
		Else
			value = defaultValue
		End If
	End Sub

	Public Function Copy() As EntityRemittanceCollection
		Dim newcoll As New EntityRemittanceCollection
		For Each e As EntityRemittance In Me
			newcoll.Add(New EntityRemittance(e))
		Next

		Return newcoll
	End Function

	#End Region

End Class

#End Region

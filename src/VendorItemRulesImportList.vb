Imports Brinofen.Common.Domain

#Region " VendorItemRulesImportCollection "
<Serializable()> _
Public Class VendorItemRulesImportList
Inherits List(Of VendorItemRulesImport)

''' Initializes a new instance of the class.
Public Sub New()
End Sub

''' Initializes a new instance of the class.
''' The collection.
Public Sub New(ByVal collection As IEnumerable(Of VendorItemRulesImport))
	MyBase.New(collection)
End Sub

''' Initializes a new instance of the class.
''' The reader.
Public Sub New(ByVal reader As IDataReader)
	Me.New(reader, True)
End Sub

''' Initializes a new instance of the class.
''' The reader.
''' if set to true [close after read].
Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
	' Rows are built with closeAfterRead False so the per-row constructor leaves the reader
	' open for the next Read.
	Try
		While (reader.Read())
			Me.Add(New VendorItemRulesImport(reader, False))
		End While
	Finally
		' When closeAfterRead is False the caller keeps the reader and must close it.
		If Not reader.IsClosed Then
			If closeAfterRead Then
				reader.Close()
			End If
		End If
	End Try
End Sub

''' Bases the list.
Public Function ToBaseList() As List(Of EntityBase)
	Return New List(Of EntityBase)(Me.ToArray())
End Function

Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorItemRulesImport)
	Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorItemRulesImport)(Me, VendorItemRulesImport.ReaderPropertyInformation())
End Function

''' <summary>
''' The result is a separate list, so adding or removing entries in one list leaves the other
''' unchanged.
''' </summary>
Public Function Copy() As VendorItemRulesImportList
	Dim copyList As New VendorItemRulesImportList()

	For Each _item As VendorItemRulesImport In Me
		copyList.Add(New VendorItemRulesImport(_item))
	Next

	Return copyList
End Function

End Class
#End Region

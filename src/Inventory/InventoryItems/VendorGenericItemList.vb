' Builds a list of vendor-generic items from every row of a data reader and can expose the list
' again as base entities or as a data reader.
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports System.Data
Imports Brinofen.Common.Domain

namespace Inventory.InventoryItems
<Serializable()> _
public Class VendorGenericItemList
	Inherits List(Of VendorGenericItem)
#Region "Constructors"
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub
	''' <summary>
	''' Each row is read with closeAfterRead set to False so the item leaves the reader open for the
	''' next row. The Finally block closes the reader only when asked to, even if a row throws.
	''' </summary>
	Public Sub New( _
	ByVal reader As IDataReader, _
	ByVal closeAfterRead As Boolean _
  )
		Try
			Do While reader.Read()
				Me.Add(New VendorGenericItem(reader, False))
			Loop
		Finally
			If Not reader.IsClosed Then If closeAfterRead Then reader.Close()
		End Try
	End Sub

#End Region
#Region " Create Reader "
	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(ToArray)
	End Function
	Public Function CreateReader() As MxBusinessObjectDataReader(Of VendorGenericItem)
		Return New MxBusinessObjectDataReader(Of VendorGenericItem)(Me, VendorGenericItem.ReaderPropertyInformation)
	End Function
#End Region
End Class
End namespace

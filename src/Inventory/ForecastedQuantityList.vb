' Holds forecasted quantities as a plain list and exposes them either as a new list of the base
' entity type or as a data reader whose columns come from
' ForecastedQuantity.ReaderPropertyInformation, Interval and then Quantity.
Imports RENVATEC.Utilities
Imports System.Collections
Imports System.Collections.ObjectModel
Imports System.Xml.Serialization
Imports Brinofen.BusinessObjects.Inventory
Imports Brinofen.Common.Domain

namespace Inventory
<Serializable()> _
public Class ForecastedQuantityList
	Inherits List(Of ForecastedQuantity)
#Region "Constructors"
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(ByVal collection As IEnumerable(Of ForecastedQuantity))
		MyBase.New(collection)
	End Sub
#End Region
#Region " Create Reader "
	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(ToArray)
	End Function
	Public Function CreateReader() As MxBusinessObjectDataReader(Of ForecastedQuantity)
		Return New MxBusinessObjectDataReader(Of ForecastedQuantity)(Me, ForecastedQuantity.ReaderPropertyInformation)
	End Function
#End Region
End Class
End namespace

' Typed list of RouteRule entities that can be copied into a new list of EntityBase, or wrapped in
' an MxBusinessObjectDataReader built from RouteRule's reader property set.
Imports Brinofen.Common.Domain

Namespace Inventory

	<Serializable()> _
	Public Class RouteRuleList
		Inherits List(Of RouteRule)

        Public Sub New()

        End Sub

		Public Sub New(ByVal collection As IEnumerable(Of RouteRule))
			MyBase.New(collection)
		End Sub

		Public Function ToBaseList() As List(Of EntityBase)
			Return New List(Of EntityBase)(Me.ToArray())
		End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of RouteRule)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of RouteRule)(Me, RouteRule.ReaderPropertyInformation)
        End Function
	End Class

End Namespace

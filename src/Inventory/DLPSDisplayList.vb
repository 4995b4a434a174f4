' Typed list of DLPSDisplay records that can be copied into a list of EntityBase, or wrapped in an
' MxBusinessObjectDataReader over DLPSDisplay's three properties.
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.ExceptionManagement
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace Inventory
	<Serializable()> _
	Public Class DLPSDisplayList
		Inherits List(Of DLPSDisplay)

		#Region "Inherited methods"

        Public Sub New()

        End Sub

		Public Sub New(ByVal collection As IEnumerable(Of DLPSDisplay))
			MyBase.New(collection)
		End Sub
		
		Public Function ToBaseList() As List(Of EntityBase)
			' ToArray snapshots the elements, so the result is a separate list that shares the
			' same DLPSDisplay objects.
			Return New List(Of EntityBase)(Me.ToArray())
		End Function

		#End Region

        #Region "Reader"

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of DLPSDisplay)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of DLPSDisplay)(Me, DLPSDisplay.ReaderPropertyInformation)
        End Function

		#End Region
		
    End Class

End Namespace

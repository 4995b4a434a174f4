' Builds a list of StocktakeInventoryMovement objects from a data reader, exposes it as an
' EntityBase list or as an MxBusinessObjectDataReader, and can produce a copy whose elements are
' new instances.
Namespace Inventory.Reporting
	<Serializable()> _
	Public Class StocktakeInventoryMovementList
		Inherits System.Collections.Generic.List(Of StocktakeInventoryMovement)
#Region "Constructors"
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal collection As IEnumerable(Of StocktakeInventoryMovement))
			MyBase.New(collection)
		End Sub

		Public Sub New(ByVal reader As System.Data.IDataReader)
			Me.New(reader, True)
		End Sub

		Public Sub New( _
			ByVal reader As System.Data.IDataReader, _
			ByVal closeAfterRead As Boolean _
		)
			MyBase.New()
			Try
				While reader.Read
					Me.Add(New StocktakeInventoryMovement(reader, False))
				End While
			Finally
				If Not reader.IsClosed Then
					If closeAfterRead Then
						' Closes only when asked and only if the reader is still open.
						reader.Close()
					End If
				End If
			End Try
		End Sub
#End Region

		Public Function ToBaseList() As System.Collections.Generic.List(Of Common.Domain.EntityBase)
			Return New System.Collections.Generic.List(Of Common.Domain.EntityBase)(Me.ToArray)
		End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of StocktakeInventoryMovement)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of StocktakeInventoryMovement)(Me, StocktakeInventoryMovement.ReaderPropertyInformation())
        End Function

        ''' <summary>
        ''' Each item goes through the StocktakeInventoryMovement constructor that takes an existing
        ''' movement, so the result holds new objects in the same order rather than the original
        ''' references; how deep that copy goes depends on that constructor.
        ''' </summary>
        Public Function Copy() As StocktakeInventoryMovementList
            Dim retVal As New StocktakeInventoryMovementList
            For Each item As StocktakeInventoryMovement In Me
                retVal.Add(New StocktakeInventoryMovement(item))
            Next
            Return retVal
        End Function

    End Class
End Namespace

''' <summary>
''' Serializable list of EntityItemActivationImport objects, filled from an IDataReader and able to
''' hand them back out as a data reader, a list of EntityBase or a copy.
''' </summary>
<System.Serializable()> _
Public Class EntityItemActivationImportList
	Inherits List(Of EntityItemActivationImport)
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub
	''' <summary>
	''' Items are built with False so the reader stays open between rows; the Finally closes it only
	''' when closeAfterRead is True, and it does so even after a row fails to load.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read()
				MyBase.Add(New EntityItemActivationImport(reader, False))
			End While
		Finally
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub
	Public Function ToBaseList() As List(Of Common.Domain.EntityBase)
		Return New List(Of Common.Domain.EntityBase)(Me.ToArray())
	End Function
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityItemActivationImport)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityItemActivationImport)(Me, EntityItemActivationImport.ReaderPropertyInformation())
	End Function
	''' <summary>
	''' The copy holds new instances built from each item, so adding to or removing from it leaves
	''' this list unchanged.
	''' </summary>
	Public Function Copy() As EntityItemActivationImportList
		Dim clone As New EntityItemActivationImportList()
		For Each item As EntityItemActivationImport In Me
			clone.Add(New EntityItemActivationImport(item))
		Next
		Return clone
	End Function
End Class

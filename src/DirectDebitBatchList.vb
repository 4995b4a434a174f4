Imports System.Data

Imports RENVATEC.Utilities

<Serializable()>
Public Class DirectDebitBatchList
	Inherits System.Collections.Generic.List(Of DirectDebitBatch)

	Public Sub New()
	End Sub

	''' <summary>
	''' Each row is read with closeAfterRead False so the loop can go on. Afterwards the reader is
	''' closed only when closeAfterRead is True.
	''' </summary>
	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		Try
			While (reader.Read())
				Add(New DirectDebitBatch(reader, False))
			End While
		Finally
			If Not (reader.IsClosed) Then
				If (closeAfterRead) Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

#Region "ToBusinessObjectList"

	''' <summary>
	''' The result holds the same item instances, typed as MxBusinessObject.
	''' </summary>
	Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
		Return New System.Collections.Generic.List(Of MxBusinessObject)(ToArray())
	End Function

#End Region

#Region "CreateReader"

	''' <summary>
	''' Returns an <see cref="System.Data.IDataReader">IDataReader</see> that wraps
	''' the contents of the current collection.  This can be used as a generic
	''' method of accessing the data within the class.
	''' </summary>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of DirectDebitBatch)
		Return New MxBusinessObjectDataReader(Of DirectDebitBatch)(Me, DirectDebitBatch.ReaderPropertyInformation())
	End Function

#End Region

#Region "Copy"

	''' <summary> 
	''' Copies the current collection to a new collection
	''' </summary>
	Public Function Copy() As DirectDebitBatchList
		Dim l As DirectDebitBatchList = New DirectDebitBatchList

		For Each item As DirectDebitBatch In Me
			' Each item is rebuilt through its copy constructor, so the new list holds new
			' instances rather than shared references.
			l.Add(New DirectDebitBatch(item))
		Next

		Return l
	End Function

#End Region

End Class

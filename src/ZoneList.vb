Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ZoneList
	Inherits List(Of Zone)
	
	Public Sub New()
		MyBase.New()
	End Sub
	
	Public Sub New(ByVal collection As IEnumerable(Of Zone))
		MyBase.New(collection)
	End Sub
	
	''' <summary>
	''' Closes the reader once every row has been read.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub
	
	''' <summary>
	''' Zones are built with closeAfterRead False so the reader survives between rows. With False
	''' here, the caller must close it.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read()
				Add(New Zone(reader, False))
			End While
		Finally
			If Not (reader.IsClosed) Then
				If closeAfterRead Then reader.Close()
			End If
		End Try
	End Sub
	
	''' <summary>
	''' Converts this List into an List of BaseBusinessObjects
	''' </summary>
	Public Function ToBaseList() As List(Of EntityBase)
		' Built from a ToArray snapshot, so it does not reflect later changes.
		Return New List(Of EntityBase)(Me.ToArray())
	End Function
	
	
	''' <summary>
	''' Creates a new <see cref="MxBusinessObjectDataReader(Of TEntity)">MxBusinessObjectDataReader</see> from this List
	''' </summary>
	''' <returns>An MxBusinessObjectDataReader from this List</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of Zone)
        ' Columns follow Zone.ReaderPropertyInformation.
        Return New MxBusinessObjectDataReader(Of Zone)(Me, Zone.ReaderPropertyInformation())
    End Function 
End Class

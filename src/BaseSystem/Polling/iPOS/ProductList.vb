Imports System.IO
Imports System.Xml.Serialization
Imports Brinofen.Common.Serialization
Imports RENVATEC.Utilities

Namespace BaseSystem.Polling.iPOS

''' <remarks>
''' Replaces PRODUCT table, with additional tax codes
''' </remarks>
<Serializable()> _
Public Class ProductList
	Inherits List(Of Product)

	Public Function Serialise() As Byte()

		Return SerializationHelper.XmlSerialise(Of ProductList)(Me).ToArray()

	End Function

	''' <summary>
	''' Input must be GZip-compressed XML of a ProductList; anything else makes decompression or
	''' Deserialize throw.
	''' </summary>
	Public Shared Overloads Function Deserialise(ByVal compressedData As Byte()) As ProductList

		'Deserialisation variables
		Dim serialiser As XmlSerializer
		Dim serialisedProduct As ProductList = Nothing

		'Decompress the compressed data, and place in a memory stream
		Using dataStream As MemoryStream = mod_RENVATEC_Compression.DecompressByteArray(compressedData, CompressionFormat.GZip)

			'Fire up the XML serialiser, which will examine the type
			'of serialised data to create the correct type of object
			serialiser = New XmlSerializer(GetType(ProductList))

			'Position back at the beginning of the data stream.
			dataStream.Position = 0

			'Deserialise the supplied data
			serialisedProduct = DirectCast(serialiser.Deserialize(dataStream), ProductList)

		End Using

		Return serialisedProduct

	End Function

	Public Sub New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		' By default the reader is closed after filling.
		Me.New(reader, True)
	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Fills the list from a data reader.
	''' </summary>
	''' <param name="reader">An active data reader.</param>
	''' <param name="closeAfterRead">Whether or not to close the reader after
	''' reading.</param>
	''' -----------------------------------------------------------------------------
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

		Try
			While reader.Read()
				' False stops each Product from closing the shared reader mid-loop; the list decides
				' about closing once all rows are read.
				Me.Add(New Product(reader, False))
			End While
		Finally
			' An already closed reader is left alone, and with closeAfterRead False the caller keeps
			' ownership of the reader.
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try

	End Sub

	Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)

		' The new list is separate, but it holds the same Product objects.
		Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())

	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Product)

		Return New MxBusinessObjectDataReader(Of Product)(Me, Product.ReaderPropertyInformation())

	End Function

End Class

End Namespace

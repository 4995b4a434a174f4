Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities

  ''' <summary>
''' Manages a list of AutoNotificationBatch objects.
''' </summary>
''' <remarks>Created from XSLT template</remarks>
<Serializable()> Public Class AutoNotificationBatchList
	Inherits List(Of AutoNotificationBatch)

#Region "Constructors"

	''' <summary>
	''' Creates a new instance of AutoNotificationBatchList.
	''' </summary>
	''' <remarks>Created from XSLT template</remarks>
	Public Sub New()
		MyBase.new()
	End Sub

	''' <summary>
	''' Creates a new instance of AutoNotificationBatchList.
	''' </summary>
	''' <param name="reader">The IDataReader containing the values</param>
	''' <remarks>Created from XSLT template</remarks>
     Public Sub New(ByVal reader As IDataReader)
        ' Each row is built with False because the batch constructor would otherwise close the
        ' reader after the first row. After the loop, the reader is always closed if it is still
        ' open; there is no option to keep it open.
        While (reader.Read)
           MyBase.Add(New AutoNotificationBatch(reader, False))
        End While

        ' see if it should be closed.
        If Not reader.IsClosed Then reader.Close()
     End Sub

     ''' <summary>
     ''' Returns a list of the MxBusinessObject objects from this collection. This is a shallow copy operation.
     ''' </summary>
     ''' <returns>A List(Of MxBusinessObject)</returns>
     Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' The elements are shared with this list, not copied.
        Return New List(Of MxBusinessObject)(Me.ToArray)
     End Function

     ''' <summary>
     ''' Creates an IDataReader that can be used to pass Business Object data to the SQL bulk loader for inserts.
     ''' </summary>
     ''' <returns>An IDataReader</returns>
     Public Function CreateReader() As MxBusinessObjectDataReader(Of AutoNotificationBatch)
        ' There is no ReaderPropertyInformation on AutoNotificationBatch, so the column order
        ' comes from PropertyInformation directly.
        Return New MxBusinessObjectDataReader(Of AutoNotificationBatch)(Me, AutoNotificationBatch.PropertyInformation)
     End Function
#End Region

End Class

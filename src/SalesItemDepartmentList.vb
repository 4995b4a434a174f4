' Collects SalesItemDepartment objects, loading one per row from a data reader, and can expose
' itself as a list of base business objects or as a data reader.
Imports System.Collections.Generic

''' <summary>
''' List of SalesItemDepartmentList
''' </summary>
<Serializable()> _
Public Class SalesItemDepartmentList
Inherits List(Of SalesItemDepartment)

Public Sub New()
   MyBase.New()
End Sub

Public Sub New(reader As IDataReader, Optional ByVal closeAfterRead As Boolean = true)
' Load the list from the reader
   Try
      While reader.Read
         ' Passing False leaves the reader open for the next Read. The Finally block then closes
         ' it, even if a row throws.
         Me.Add(new SalesItemDepartment(reader, false))
      End While
   Finally
      If Not reader.IsClosed Then
         If closeAfterRead Then reader.Close
      End If
   End Try
End Sub

Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
   Return New List(Of MxBusinessObject)(ToArray())
End Function

Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesItemDepartment)
   Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SalesItemDepartment)(Me, SalesItemDepartment.ReaderPropertyInformation())
End Function

End Class

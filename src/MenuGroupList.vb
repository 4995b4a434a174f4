' Holds MenuGroup entities read row by row from an IDataReader, closing the reader after the loop
' if it is still open, and can copy them into a new list of MxBusinessObject.
Imports System
Imports System.Data
Imports System.Collections.Generic

Imports RENVATEC.Utilities

<Serializable()> _
Public Class MenuGroupList : Inherits List(Of MenuGroup)
#Region "Constructors"
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)

		While (reader.Read())
			Me.Add(New MenuGroup(reader, False))
		End While
		If Not (reader.IsClosed) Then
			reader.Close()
		End If
	End Sub
#End Region

       Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
           Return New List(Of MxBusinessObject)(Me.ToArray)
       End Function
   End Class

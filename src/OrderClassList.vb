' Holds OrderClass entities read from every remaining IDataReader row, each built with
' closeAfterRead False so the reader survives the loop, and then closes the reader. The items can
' be copied into a new MxBusinessObject list.
Imports System
Imports System.Data
Imports RENVATEC.Utilities
Imports System.Collections.Generic

<Serializable()> _
Public Class OrderClassList : Inherits List(Of OrderClass)
#Region "Constructors"
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)

		While (reader.Read())
			Me.Add(New OrderClass(reader,false))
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

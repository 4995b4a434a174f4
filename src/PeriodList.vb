' Holds Period entities taken either from every remaining IDataReader row, after which the reader
' is closed, or from each row of a DataTable in table order. The items can be copied into a new
' MxBusinessObject list.
Imports System
Imports System.Collections.Generic
Imports System.Data

<Serializable()> _
Public Class PeriodList : Inherits List(Of Period)
#Region "Constructors"
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)

		While (reader.Read())
			Me.Add(New Period(reader,false))
		End While
		If Not (reader.IsClosed) Then
			reader.Close()
		End If
	End Sub

	Public Sub New(ByVal table As DataTable)
		For Each _row As DataRow In table.Rows
			Me.Add(New Period(_row))
		Next
	End Sub
#End Region

       Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
           Return New List(Of MxBusinessObject)(Me.ToArray)
       End Function
   End Class

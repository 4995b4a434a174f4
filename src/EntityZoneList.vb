' Collects one EntityZone per row of an IDataReader and can expose them as a list of
' MxBusinessObject.
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class EntityZoneList
	Inherits List(Of EntityZone)

#Region " Class Member Declarations "
	'--none--
#End Region

#Region " Constructors "

#Region " Default "
	Public Sub New()
		MyBase.New()
	End Sub
#End Region

#Region " IDataReader "

	Public Sub New(ByVal reader As IDataReader)
		MyBase.New()

		Dim i As EntityZone
		While reader.Read
			' False keeps the reader open so the loop can move on to the next row; the reader is
			' closed once, after the loop.
			i = New EntityZone(reader, False)

			MyBase.Add(i)
		End While

		If Not reader.IsClosed Then
			reader.Close()
		End If

	End Sub

#End Region

#End Region


#Region "General Collection Conversion Support"

	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Dim boarray() As MxBusinessObject = ToArray()

		Return New List(Of MxBusinessObject)(boarray)
	End Function

#End Region

End Class

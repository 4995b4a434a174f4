' Collects one ExportEntityAccSystemJobMapping per row of an IDataReader and offers them as a list
' of MxBusinessObject.
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class ExportEntityAccSystemJobMappingList
  Inherits List(Of ExportEntityAccSystemJobMapping)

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

    Dim i As ExportEntityAccSystemJobMapping
    While reader.Read
      ' False keeps each row's constructor from closing the reader before the next Read; the
      ' reader is closed once after the loop unless it is already closed.
      i = New ExportEntityAccSystemJobMapping(reader, False)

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

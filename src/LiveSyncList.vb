''' <summary>
''' Collects LiveSync objects, filling itself from a data reader one row at a time. It also offers a
''' list typed by the base class, a data reader over its own items and a copy made of new instances.
''' </summary>
<Serializable()> _
  Public Class LiveSyncList
    Inherits List(Of LiveSync)

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
    Public Sub New()
      'default constructor
    End Sub

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      ' Each row becomes a LiveSync built with closeAfterRead False, so the shared reader stays
      ' open between rows. The Finally block closes it only when asked, including when a row
      ' throws.
      Try
        While (reader.Read())
          Me.Add(New LiveSync(reader, False))
        End While
      Finally
        If Not reader.IsClosed Then
          If closeAfterRead Then
            reader.Close()
          End If
        End If
      End Try
    End Sub

#Region " Methods "

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
    Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
      ' Copies references into a list typed by the base class, so the items themselves are shared
      ' with this list.
      Return New Generic.List(Of MxBusinessObject)(ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of LiveSync)
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of LiveSync)(Me, LiveSync.ReaderPropertyInformation)
    End Function

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
    Public Function Copy() As LiveSyncList
      Dim result As New LiveSyncList

      For Each item As LiveSync In Me
        ' Uses the copy constructor, so the result holds separate LiveSync instances rather than
        ' the same references.
        result.Add(New LiveSync(item))
      Next

      Return result
    End Function

#End Region

  End Class

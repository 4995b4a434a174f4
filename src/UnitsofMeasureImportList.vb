' Gathers UnitsofMeasureImport items, empty or read row by row from an IDataReader, and offers
' them as an EntityBase list, as a data reader over this list, or as a copied list.
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class UnitsofMeasureImportList
  Inherits List(Of UnitsofMeasureImport)

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
    MyBase.New()
    Try
      While reader.Read()
        Me.Add(New UnitsofMeasureImport(reader, False))
      End While
    Finally
      ' In the Finally block the reader is closed only if it is open and closeAfterRead is True,
      ' even after an exception while reading.
      If reader.IsClosed = False Then
        If closeAfterRead = True Then
          reader.Close()
        End If
      End If
    End Try
  End Sub

  Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
    Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray())
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of UnitsofMeasureImport)
    Return New MxBusinessObjectDataReader(Of UnitsofMeasureImport)(Me, UnitsofMeasureImport.ReaderPropertyInformation())
  End Function

  Public Function Copy() As UnitsofMeasureImportList
    Dim retv As New UnitsofMeasureImportList
    For Each q As UnitsofMeasureImport In Me
      ' Builds a new UnitsofMeasureImport from each item rather than adding the same instance.
      retv.Add(New UnitsofMeasureImport(q))
    Next
    Return retv
  End Function
End Class

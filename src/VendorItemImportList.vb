''' <summary>
''' A List of VendorItemImport that can be built from another sequence or from the remaining rows of
''' an IDataReader. It can also be exposed as an EntityBase list or an MxBusinessObjectDataReader,
''' and Copy fills a new list with new instances made from each element.
''' </summary>
<System.Serializable()> _
  Public Class VendorItemImportList
    Inherits System.Collections.Generic.List(Of VendorItemImport)

    Public Sub New()
      'do nothing
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of VendorItemImport))
      MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
      ' The one-argument form closes the reader after loading.
      Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      'load reader to list
      Try
        While reader.Read
          ' Passes False so the entity leaves the reader open for the next Read; the Finally block
          ' decides whether to close it.
          Add(New VendorItemImport(reader, False))
        End While
      Finally
        If Not reader.IsClosed Then
          If closeAfterRead Then reader.Close()
        End If
      End Try
    End Sub

    Public Function ToBaseList() As Generic.List(Of Common.Domain.EntityBase)
      Return New Generic.List(Of Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorItemImport)
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorItemImport)(Me, VendorItemImport.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each element goes through New VendorItemImport(o), so the new list holds separate instances,
    ''' whereas ToBaseList shares the existing ones.
    ''' </summary>
    Public Function Copy() As VendorItemImportList
      Dim list As New VendorItemImportList
      For Each o As VendorItemImport In Me
        list.Add(New VendorItemImport(o))
      Next
      Return list
    End Function

  End Class

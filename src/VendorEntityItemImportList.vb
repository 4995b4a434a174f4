''' <summary>
''' A List of VendorEntityItemImport that can be built from another sequence or from the remaining
''' rows of an IDataReader. It can also be exposed as an EntityBase list or an
''' MxBusinessObjectDataReader, and Copy fills a new list with new instances made from each element.
''' </summary>
<System.Serializable()> _
  Public Class VendorEntityItemImportList
    Inherits System.Collections.Generic.List(Of VendorEntityItemImport)

    Public Sub New()
      'do nothing
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of VendorEntityItemImport))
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
          Add(New VendorEntityItemImport(reader, False))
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

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorEntityItemImport)
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorEntityItemImport)(Me, VendorEntityItemImport.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Unlike ToBaseList, each element goes through New VendorEntityItemImport(o), so the new list
    ''' holds separate instances; how much they share depends on that constructor.
    ''' </summary>
    Public Function Copy() As VendorEntityItemImportList
      Dim list As New VendorEntityItemImportList
      For Each o As VendorEntityItemImport In Me
        list.Add(New VendorEntityItemImport(o))
      Next
      Return list
    End Function

  End Class

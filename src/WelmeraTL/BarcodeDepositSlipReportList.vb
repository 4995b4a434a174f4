' Holds an ordered collection of BarcodeDepositSlipReport rows, filled from another collection,
' from every row of an IDataReader, or from every row of a DataTable. ToBaseList returns the same
' items typed as EntityBase, and CreateReader wraps the list in a data reader described by
' BarcodeDepositSlipReport.ReaderPropertyInformation.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace WelmeraTL
<Serializable()>
Public Class BarcodeDepositSlipReportList
  Inherits List(Of BarcodeDepositSlipReport)

  #Region " Default Constructor "
  Public Sub New()
  End Sub
  #End Region

  #Region " Overloaded Constructor "
  Public Sub New(ByVal collection As IEnumerable(Of BarcodeDepositSlipReport))
    MyBase.New(collection)
  End Sub
  #End Region

  #Region " DataReader Constructor "
  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While reader.Read
        ' The entity is told not to close the reader, so the While loop can keep calling Read for
        ' the remaining rows.
        Add(New BarcodeDepositSlipReport(reader, False))
      End While
    Finally
      ' Runs even if mapping a row throws, so a reader the caller asked to close is closed
      ' whenever it is still open.
      If Not reader.IsClosed Then
        If closeAfterRead Then
          reader.Close()
        End If
      End If
    End Try
  End Sub
  #End Region

  #Region " DataTable Constructor "
  ''' <summary>
  ''' Maps each DataRow in table order through the DataRow constructor. The table itself is only
  ''' read and is left unchanged.
  ''' </summary>
  Public Sub New(ByVal table As DataTable)
    Dim row As DataRow
    For Each row In table.Rows
      Add(New BarcodeDepositSlipReport(row))
    Next row
  End Sub
  #End Region

  #Region " Public Methods "
  ''' <summary>
  ''' Returns another List of base object .
  ''' </summary>
  Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
    ' Produces a separate list whose elements are the same report objects, typed as EntityBase.
    Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
  End Function
  Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of BarcodeDepositSlipReport)
    Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of BarcodeDepositSlipReport)(Me, BarcodeDepositSlipReport.ReaderPropertyInformation)
  End Function

  #End Region

End Class
End Namespace

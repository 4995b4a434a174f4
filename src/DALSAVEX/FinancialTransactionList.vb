' Holds an ordered collection of FinancialTransaction entities, filled from a list, another
' collection or a whole IDataReader result. The reader constructor creates one entity per row and
' keeps the reader open until the loop ends. ToBaseList and CreateReader present the same items as
' EntityBase objects or as a data reader driven by FinancialTransaction.ReaderPropertyInformation.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace DALSAVEX
<Serializable()> _
Public Class FinancialTransactionList
    Inherits List(Of FinancialTransaction)

  #Region " Default Constructor "
  Public Sub New()
  End Sub
  #End Region

  #Region " Overloaded Constructor "
  Public Sub New(ByVal collection As IEnumerable(Of FinancialTransaction))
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
        ' False is passed so the entity constructor does not close the reader after the first row,
        ' which would end the loop early.
        Add(New FinancialTransaction(reader, False))
      End While
    Finally
      ' The Finally block runs even if a row fails to map. The reader is closed only when the
      ' caller asked for it and it is still open.
      If Not reader.IsClosed Then
        If closeAfterRead Then
          reader.Close()
        End If
      End If
    End Try
  End Sub
  #End Region

  #Region " Public Methods "
  ''' <summary>
  ''' Returns another List of base object .
  ''' </summary>
  Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
    ' ToArray copies the element references into a new List of the base type. Later adds or
    ' removes on either list do not affect the other, but both lists share the same entity
    ' objects.
    Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
  End Function
  Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of FinancialTransaction)
    Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of FinancialTransaction)(Me, FinancialTransaction.ReaderPropertyInformation)
  End Function

  #End Region

End Class
End Namespace

Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities


<Serializable()> _
Public Class PeriodCloseRecordList
  Inherits List(Of PeriodCloseRecord)


#Region " Constructors "

  ''' <summary>
  ''' Initializes a new instance of the <see cref="Brinofen.BusinessObjects.PeriodCloseRecordList"/> class.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Initializes a new instance of the <see cref="Brinofen.BusinessObjects.PeriodCloseRecordList"/> class.
  ''' </summary>
  ''' <param name="collection">The <see cref="T:System.Collections.Generic.IEnumerable`1"></see> whose elements are copied to the new list.</param>
  Public Sub New(collection As IEnumerable(Of PeriodCloseRecord))
    ' Copies the references from the collection, so the records themselves are shared with the
    ' source.
    MyBase.New(collection)
  End Sub
  
  ''' <summary>
  ''' Initializes a new instance of the <see cref="PeriodCloseRecordList"/> class.
  ''' </summary>
  ''' <param name="reader">The <see cref="IDataReader"/>.</param>
  Public Sub New(reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Initializes a new instance of the <see cref="PeriodCloseRecordList"/> class.
  ''' </summary>
  ''' <param name="reader">The <see cref="IDataReader"/>.</param>
  ''' <param name="closeAfterRead">if set to <c>true</c> then close after read.</param>
  Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
    ' Each record is built with closeAfterRead False so the reader stays open across rows. It is
    ' closed once at the end, and only when still open.
    MyBase.New()
    Try
      Do While reader.Read()
        Me.Add(New PeriodCloseRecord(reader, False))
      Loop
    Finally
      If Not reader.IsClosed Then
        If closeAfterRead Then
          reader.Close()
        End If
      End If
    End Try
  End Sub

#End Region

#Region " Methods "

  ''' <summary>
  ''' Copies the elements of this list to a new generic list.
  ''' </summary>
  ''' <returns>
  ''' A generic list containing copies of the elements of this list. 
  ''' </returns>
  <CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
  Public Function ToBaseList() As List(Of EntityBase)
    ' Entries are the same record instances as in this list. Only Copy creates new records.
    Return New List(Of EntityBase)(ToArray())
  End Function

  ''' <summary>
  ''' Constructs a generic <see cref="MxBusinessObjectDataReader(Of PeriodCloseRecord)"></see> 
  ''' over this collection of entities.
  ''' </summary>
  ''' <returns>A <see cref="MxBusinessObjectDataReader(Of PeriodCloseRecord)"></see> over the entity collection.</returns>
  Public Function CreateReader() As MxBusinessObjectDataReader(Of PeriodCloseRecord)
    Return New MxBusinessObjectDataReader(Of PeriodCloseRecord)(Me, PeriodCloseRecord.ReaderPropertyInformation())
  End Function

  ''' <summary>
  ''' Copies the elements of this list to a new <see cref="PeriodCloseRecordList"/>.
  ''' </summary>
  ''' <returns>A new <see cref="PeriodCloseRecordList"/> containing copies of the elements of this list.</returns>
  Public Function Copy() As PeriodCloseRecordList
    Dim newList As New PeriodCloseRecordList
    For Each entity As PeriodCloseRecord In Me
      ' Each entry is a new PeriodCloseRecord built from the original, so the two lists hold
      ' different instances.
      newList.Add(New PeriodCloseRecord(entity))
    Next
    Return newList
  End Function

#End Region

End Class

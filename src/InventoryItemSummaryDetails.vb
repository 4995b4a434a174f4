' Maps a per-store inventory total (store number, inventory type and extension) onto an EntityBase
' subclass, plus a list type that loads itself from a data reader. Instances come from field
' values, the current reader row, an IDictionary, or another instance. Setters write only on a
' real change, clear the lazily built Items dictionary and raise OnPropertyChanged. Both reader
' constructors take closeAfterRead as an optional argument defaulting to True; the list passes
' False per row and decides about closing once the loop ends.
Imports System.Collections.Generic
Imports System.Diagnostics.CodeAnalysis
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class InventoryItemSummaryDetails
  Inherits EntityBase

  Public Overridable Property StoreNumber() As String
    Get
      Return _storeNumber
    End Get
    Set(value As String)
      ' Compares old and new without calling Equals on Nothing. Setting "12" over "12" does
      ' nothing, while setting Nothing over "12" writes and notifies.
      If (_storeNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
        _storeNumber = value
        _items = Nothing
        OnPropertyChanged("StoreNumber")
      End If
    End Set
  End Property

  Public Overridable Property InventoryType() As String
    Get
      Return _inventoryType
    End Get
    Set(value As String)
      If (_inventoryType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _inventoryType.Equals(value)) OrElse (value Is Nothing AndAlso _inventoryType IsNot Nothing) Then
        _inventoryType = value
        _items = Nothing
        OnPropertyChanged("InventoryType")
      End If
    End Set
  End Property

  Public Overridable Property Extension() As Decimal
    Get
      Return _extension
    End Get
    Set(value As Decimal)
      ' A boxed Decimal is never Nothing, so only Equals decides; for example, 10.0 and 10.00 are
      ' equal Decimals, so this setter leaves the field unchanged.
      If (CObj(_extension) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _extension.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_extension) IsNot Nothing) Then
        _extension = value
        _items = Nothing
        OnPropertyChanged("Extension")
      End If
    End Set
  End Property

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New( _
   storeNumber As String, _
   inventoryType As String, _
   extension As Decimal _
  )
    MyBase.New()
    _storeNumber = storeNumber
    _inventoryType = inventoryType
    _extension = extension
  End Sub

  ''' <summary>
  ''' Called with one argument, this constructor closes the reader after reading the current row,
  ''' which suits a single-row result; it never advances the reader itself.
  ''' </summary>
  Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
    MyBase.New()
    _storeNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
    _inventoryType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "InventoryType", Nothing)
    ' A missing Extension becomes -1, the same value Empty uses.
    _extension = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Extension", -1)
    If closeAfterRead Then
      reader.Close()
    End If
  End Sub

  Public Sub New(dictionary As IDictionary)
    MyBase.New()
    ' Missing string keys become String.Empty here, whereas the reader constructor passes Nothing
    ' for them.
    _storeNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
    _inventoryType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "InventoryType", String.Empty)
    _extension = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Extension", -1)
  End Sub

  ''' <summary>
  ''' Goes through the setters, so StoreNumber "7" on the source raises a notification on the new
  ''' instance, while Extension 0 does not, because a fresh instance already holds 0.
  ''' </summary>
  Public Sub New(source As InventoryItemSummaryDetails)
    Me.New()
    Me.StoreNumber = source.StoreNumber
    Me.InventoryType = source.InventoryType
    Me.Extension = source.Extension
  End Sub

  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
    Get
      ' The snapshot stays until a setter clears it.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("StoreNumber", _storeNumber)
        _items.Add("InventoryType", _inventoryType)
        _items.Add("Extension", _extension)
      End If
      Return _items
    End Get
  End Property

  <SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
  Public Overloads Shared ReadOnly Property Empty As InventoryItemSummaryDetails
    Get
      ' One lazily created instance is shared by every caller, so edits to it are seen everywhere.
      If (_empty Is Nothing) Then
        Dim emptyInstance As New InventoryItemSummaryDetails()
        With emptyInstance
          .StoreNumber = String.Empty
          .InventoryType = String.Empty
          .Extension = -1
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  <SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
  Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
    ' Builds a fresh collection on each call. A property name typo here adds Nothing, because
    ' GetProperty finds no match.
    Dim info As New PropertyInfoCollection
    With GetType(InventoryItemSummaryDetails)
      info.Add(.GetProperty("StoreNumber"))
      info.Add(.GetProperty("InventoryType"))
      info.Add(.GetProperty("Extension"))
    End With
    Return info
  End Function

  <SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
  Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
  End Function

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeNumber As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryType As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _extension As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As InventoryItemSummaryDetails
  Private _items As Dictionary(Of String, Object)

End Class

<Serializable()> _
Public Class InventoryItemSummaryDetailsList
  Inherits List(Of InventoryItemSummaryDetails)

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' The Try guarantees that the Finally block's close check runs even if reading a row throws part
  ''' way through.
  ''' </summary>
  Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
    MyBase.New()
    Try
      While reader.Read()
        Add(New InventoryItemSummaryDetails(reader, False))
      End While
    Finally
      ' Skips closing when the reader is already closed or when the caller keeps ownership with
      ' closeAfterRead False.
      If Not reader.IsClosed Then
        If closeAfterRead Then
          reader.Close()
        End If
      End If
    End Try
  End Sub

  Public Function ToBaseList() As List(Of EntityBase)
    ' The result shares the same item objects.
    Return New List(Of EntityBase)(ToArray())
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of InventoryItemSummaryDetails)
    Return New MxBusinessObjectDataReader(Of InventoryItemSummaryDetails)(Me, InventoryItemSummaryDetails.ReaderPropertyInformation())
  End Function

  Public Function Copy() As InventoryItemSummaryDetailsList
    Dim newList As New InventoryItemSummaryDetailsList
    ' Each summary is copied through its copy constructor, so the lists do not share items.
    For Each itemSummary As InventoryItemSummaryDetails In Me
      newList.Add(New InventoryItemSummaryDetails(itemSummary))
    Next
    Return newList
  End Function
End Class

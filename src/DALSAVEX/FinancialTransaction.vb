' Maps one row of transaction data into a bindable entity and back out as name/value pairs. The
' object can be built from explicit arguments, from the current row of an IDataReader, or from an
' IDictionary. When a source lacks a value, a MinValue or DATETIME_NULL fallback is stored
' instead. Every property setter compares the old and new values, and only a real change stores
' the value, clears the cached Items dictionary and raises a change notification. The shared Empty
' instance and the reflection-built PropertyInformation list are the class-level helpers.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

Namespace DALSAVEX
<Serializable()> _
Public Class FinancialTransaction
  Inherits EntityBase

  #Region " Class Member Declarations "
  ''' <summary>
  ''' Backing fields are read directly by Items and the constructors, so assigning them anywhere
  ''' other than through a setter raises no notification and leaves any cached Items snapshot
  ''' unchanged.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityId As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _status As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _beginDateTime As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _destination As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _destinationSortOrder As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _businessDay As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _category As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _brand As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netAmount As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _amount As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tax As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _quantity As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionSummaryID As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionCount As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxExempt As Integer
  #End Region

  #Region " Public Properties "
  Public Overridable Property EntityId() As Int64
    Get
      Return _entityId
    End Get
    Set(ByVal Value As Int64)
      ' For value types, comparing with Nothing in Visual Basic means comparing with the type
      ' default (0 here), so the three clauses together mean "old and new differ". For example,
      ' old 0 and new 7 passes the first clause, old 7 and new 7 fails all three, and old 7 and
      ' new 0 passes the third.
      If (_entityId = Nothing AndAlso Value <> Nothing) OrElse (Value <> Nothing AndAlso Not _entityId.Equals(Value)) OrElse (Value = Nothing AndAlso _entityId <> Nothing) Then
        _entityId = Value
        ' Items caches boxed copies of the fields, so the cache is dropped here and the next Items
        ' read rebuilds it with the new value. Without this, Items would keep returning the old
        ' value.
        _items = Nothing
        ' The literal must match the property name exactly, because it is the only identification
        ' passed to OnPropertyChanged in EntityBase.
        OnPropertyChanged("EntityId")
      End If
    End Set
  End Property
  Public Overridable Property Status() As String
    Get
      Return _status
    End Get
    Set(ByVal Value As String)
      ' Unlike the numeric setters, string setters use reference null checks, so switching between
      ' Nothing and String.Empty counts as a change. The first clause short-circuits before
      ' _status.Equals can be called on a Nothing _status.
      If (_status Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _status.Equals(Value)) OrElse (Value Is Nothing AndAlso _status IsNot Nothing) Then
        _status = Value
        _items = Nothing
        OnPropertyChanged("Status")
      End If
    End Set
  End Property
  Public Overridable Property BeginDateTime() As DateTime
    Get
      Return _beginDateTime
    End Get
    Set(ByVal Value As DateTime)
      ' For DateTime, Nothing is DateTime.MinValue, so a change from or to DateTime.MinValue is
      ' detected by the first or third clause rather than by Equals.
      If (_beginDateTime = Nothing AndAlso Value <> Nothing) OrElse (Value <> Nothing AndAlso Not _beginDateTime.Equals(Value)) OrElse (Value = Nothing AndAlso _beginDateTime <> Nothing) Then
        _beginDateTime = Value
        _items = Nothing
        OnPropertyChanged("BeginDateTime")
      End If
    End Set
  End Property
  Public Overridable Property Destination() As String
    Get
      Return _destination
    End Get
    Set(ByVal Value As String)
      If (_destination Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _destination.Equals(Value)) OrElse (Value Is Nothing AndAlso _destination IsNot Nothing) Then
        _destination = Value
        _items = Nothing
        OnPropertyChanged("Destination")
      End If
    End Set
  End Property
  Public Overridable Property DestinationSortOrder() As Integer
    Get
      Return _destinationSortOrder
    End Get
    Set(ByVal Value As Integer)
      If (_destinationSortOrder = Nothing AndAlso Value <> Nothing) OrElse (Value <> Nothing AndAlso Not _destinationSortOrder.Equals(Value)) OrElse (Value = Nothing AndAlso _destinationSortOrder <> Nothing) Then
        _destinationSortOrder = Value
        _items = Nothing
        OnPropertyChanged("DestinationSortOrder")
      End If
    End Set
  End Property
  Public Overridable Property BusinessDay() As DateTime
    Get
      Return _businessDay
    End Get
    Set(ByVal Value As DateTime)
      If (_businessDay = Nothing AndAlso Value <> Nothing) OrElse (Value <> Nothing AndAlso Not _businessDay.Equals(Value)) OrElse (Value = Nothing AndAlso _businessDay <> Nothing) Then
        _businessDay = Value
        _items = Nothing
        OnPropertyChanged("BusinessDay")
      End If
    End Set
  End Property
  Public Overridable Property Category() As String
    Get
      Return _category
    End Get
    Set(ByVal Value As String)
      If (_category Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _category.Equals(Value)) OrElse (Value Is Nothing AndAlso _category IsNot Nothing) Then
        _category = Value
        _items = Nothing
        OnPropertyChanged("Category")
      End If
    End Set
  End Property
  Public Overridable Property Brand() As String
    Get
      Return _brand
    End Get
    Set(ByVal Value As String)
      If (_brand Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _brand.Equals(Value)) OrElse (Value Is Nothing AndAlso _brand IsNot Nothing) Then
        _brand = Value
        _items = Nothing
        OnPropertyChanged("Brand")
      End If
    End Set
  End Property
  Public Overridable Property NetAmount() As Decimal
    Get
      Return _netAmount
    End Get
    Set(ByVal Value As Decimal)
      If (_netAmount = Nothing AndAlso Value <> Nothing) OrElse (Value <> Nothing AndAlso Not _netAmount.Equals(Value)) OrElse (Value = Nothing AndAlso _netAmount <> Nothing) Then
        _netAmount = Value
        _items = Nothing
        OnPropertyChanged("NetAmount")
      End If
    End Set
  End Property
  Public Overridable Property Amount() As Decimal
    Get
      Return _amount
    End Get
    Set(ByVal Value As Decimal)
      If (_amount = Nothing AndAlso Value <> Nothing) OrElse (Value <> Nothing AndAlso Not _amount.Equals(Value)) OrElse (Value = Nothing AndAlso _amount <> Nothing) Then
        _amount = Value
        _items = Nothing
        OnPropertyChanged("Amount")
      End If
    End Set
  End Property
  Public Overridable Property Tax() As Decimal
    Get
      Return _tax
    End Get
    Set(ByVal Value As Decimal)
      If (_tax = Nothing AndAlso Value <> Nothing) OrElse (Value <> Nothing AndAlso Not _tax.Equals(Value)) OrElse (Value = Nothing AndAlso _tax <> Nothing) Then
        _tax = Value
        _items = Nothing
        OnPropertyChanged("Tax")
      End If
    End Set
  End Property
  Public Overridable Property Quantity() As Double
    Get
      Return _quantity
    End Get
    Set(ByVal Value As Double)
      ' Double equality is exact here. For example, 0.1 + 0.2 stored over 0.3 differs in the last
      ' bit and is treated as a change.
      If (_quantity = Nothing AndAlso Value <> Nothing) OrElse (Value <> Nothing AndAlso Not _quantity.Equals(Value)) OrElse (Value = Nothing AndAlso _quantity <> Nothing) Then
        _quantity = Value
        _items = Nothing
        OnPropertyChanged("Quantity")
      End If
    End Set
  End Property
  Public Overridable Property TransactionSummaryID() As Int64
    Get
      Return _transactionSummaryID
    End Get
    Set(ByVal Value As Int64)
      If (_transactionSummaryID = Nothing AndAlso Value <> Nothing) OrElse (Value <> Nothing AndAlso Not _transactionSummaryID.Equals(Value)) OrElse (Value = Nothing AndAlso _transactionSummaryID <> Nothing) Then
        _transactionSummaryID = Value
        _items = Nothing
        OnPropertyChanged("TransactionSummaryID")
      End If
    End Set
  End Property
  Public Overridable Property TransactionCount() As Integer
    Get
      Return _transactionCount
    End Get
    Set(ByVal Value As Integer)
      If (_transactionCount = Nothing AndAlso Value <> Nothing) OrElse (Value <> Nothing AndAlso Not _transactionCount.Equals(Value)) OrElse (Value = Nothing AndAlso _transactionCount <> Nothing) Then
        _transactionCount = Value
        _items = Nothing
        OnPropertyChanged("TransactionCount")
      End If
    End Set
  End Property
  Public Overridable Property TaxExempt() As Integer
    Get
      Return _taxExempt
    End Get
    Set(ByVal Value As Integer)
      If (_taxExempt = Nothing AndAlso Value <> Nothing) OrElse (Value <> Nothing AndAlso Not _taxExempt.Equals(Value)) OrElse (Value = Nothing AndAlso _taxExempt <> Nothing) Then
        _taxExempt = Value
        _items = Nothing
        OnPropertyChanged("TaxExempt")
      End If
    End Set
  End Property
  #End Region

  #Region " Constructors "

  #Region " Default Constructor "
  ''' <summary>
  ''' Fields keep their type defaults (0, Nothing, DateTime.MinValue), not the sentinel values that
  ''' Empty and the data constructors use for missing data.
  ''' </summary>
  Public Sub New()
  End Sub
  #End Region

  #Region " Overloaded Constructor "
  ''' <summary>
  ''' Assigns fields directly rather than through the setters, so no change notifications fire while
  ''' the object is constructed.
  ''' </summary>
  Public Sub New(ByVal entityId As Int64, ByVal status As String, ByVal beginDateTime As DateTime, ByVal destination As String, ByVal destinationSortOrder As Integer, ByVal businessDay As DateTime, ByVal category As String, ByVal brand As String, ByVal netAmount As Decimal, ByVal amount As Decimal, ByVal tax As Decimal, ByVal quantity As Double, ByVal transactionSummaryID As Int64, ByVal transactionCount As Integer, ByVal taxExempt As Integer)
    _entityId = entityId
    _status = status
    _beginDateTime = beginDateTime
    _destination = destination
    _destinationSortOrder = destinationSortOrder
    _businessDay = businessDay
    _category = category
    _brand = brand
    _netAmount = netAmount
    _amount = amount
    _tax = tax
    _quantity = quantity
    _transactionSummaryID = transactionSummaryID
    _transactionCount = transactionCount
    _taxExempt = taxExempt
  End Sub
  #End Region

  #Region " DataReader Constructors "
  ''' <summary>
  ''' This overload always closes the reader after taking one row, so it suits a reader that yields
  ''' a single row. FinancialTransactionList uses the two-argument form with False instead.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub
  ''' <summary>
  ''' Reads only the row the reader is currently positioned on, so the caller must already have
  ''' called Read. Each third argument is the fallback handed to DataHelper for that column.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    _entityId = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityId", Int64.MinValue)
    ' String columns fall back to Nothing here, while the dictionary constructor and Empty use
    ' String.Empty for the same fields.
    _status = DataHelper.TryGetValueFromReader(Of String)(reader, "Status", Nothing)
    _beginDateTime = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "BeginDateTime", MxConstants.DATETIME_NULL)
    _destination = DataHelper.TryGetValueFromReader(Of String)(reader, "Destination", Nothing)
    _destinationSortOrder = DataHelper.TryGetValueFromReader(Of Integer)(reader, "DestinationSortOrder", Integer.MinValue)
    _businessDay = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "BusinessDay", MxConstants.DATETIME_NULL)
    _category = DataHelper.TryGetValueFromReader(Of String)(reader, "Category", Nothing)
    _brand = DataHelper.TryGetValueFromReader(Of String)(reader, "Brand", Nothing)
    _netAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetAmount", Decimal.MinValue)
    _amount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Amount", Decimal.MinValue)
    _tax = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Tax", Decimal.MinValue)
    _quantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "Quantity", Double.MinValue)
    _transactionSummaryID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "TransactionSummaryID", Int64.MinValue)
    _transactionCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TransactionCount", Integer.MinValue)
    _taxExempt = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TaxExempt", Integer.MinValue)
    ' Closing is the last step, after every field has been read. Passing False leaves the reader
    ' open so the caller can advance to further rows.
    If closeAfterRead Then
      reader.Close()
    End If
  End Sub
  #End Region

  #Region " Collection Constructor "
  ''' <summary>
  ''' Same field mapping as the reader constructor, but string fields fall back to String.Empty
  ''' rather than Nothing. Code that tests for missing text must therefore handle both values
  ''' depending on which constructor built the object.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
    _entityId = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityId", Int64.MinValue)
    _status = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Status", String.Empty)
    _beginDateTime = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "BeginDateTime", MxConstants.DATETIME_NULL)
    _destination = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Destination", String.Empty)
    _destinationSortOrder = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DestinationSortOrder", Integer.MinValue)
    _businessDay = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
    _category = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Category", String.Empty)
    _brand = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Brand", String.Empty)
    _netAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetAmount", Decimal.MinValue)
    _amount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Amount", Decimal.MinValue)
    _tax = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Tax", Decimal.MinValue)
    _quantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity", Double.MinValue)
    _transactionSummaryID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "TransactionSummaryID", Int64.MinValue)
    _transactionCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionCount", Integer.MinValue)
    _taxExempt = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TaxExempt", Integer.MinValue)
  End Sub
  #End Region

  #End Region

  #Region " Public Methods "

  #Region " ReaderPropertyInformation "
  ''' <summary>
  ''' Returns a list of consumer properties that can be used to 
  ''' create the dataReader.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
    ' Returns the same ordered list as PropertyInformation. FinancialTransactionList.CreateReader
    ' passes that list to MxBusinessObjectDataReader to describe the fields it exposes.
    Return PropertyInformation()
  End Function
  #End Region

  #End Region

  #Region " Shared Methods "

  #Region " Empty "
  ''' <summary>
  ''' Built on first access and then returned as the same shared instance on every later call. A
  ''' property changed on it is therefore seen by all callers of Empty.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As FinancialTransaction
    Get
      If _empty Is Nothing Then
        Dim emptyInstance As New FinancialTransaction
        ' Values go through the setters, so each one differs from the fresh instance's defaults
        ' and raises its own change notification. For example, EntityId moves from 0 to
        ' Int64.MinValue, and Status moves from Nothing to String.Empty.
        With emptyInstance
          .EntityId = Int64.MinValue
          .Status = String.Empty
          .BeginDateTime = MxConstants.DATETIME_NULL
          .Destination = String.Empty
          .DestinationSortOrder = Integer.MinValue
          .BusinessDay = MxConstants.DATETIME_NULL
          .Category = String.Empty
          .Brand = String.Empty
          .NetAmount = Decimal.MinValue
          .Amount = Decimal.MinValue
          .Tax = Decimal.MinValue
          .Quantity = Double.MinValue
          .TransactionSummaryID = Int64.MinValue
          .TransactionCount = Integer.MinValue
          .TaxExempt = Integer.MinValue
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property
  ''' <summary>
  ''' Holds the lazily built Empty instance, shared across the type rather than per object.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As FinancialTransaction
  #End Region

  #Region " PropertyInformation "
  ''' <summary>
  ''' Returns a list of consumer properties that can be used to 
  ''' access this XML
  ''' </summary>
  Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
    ' Builds a new list on every call, in declaration order, by looking up each property by name
    ' through reflection. A misspelled name would add Nothing, because Type.GetProperty returns
    ' Nothing for an unknown name.
    Dim retList As New RENVATEC.Utilities.PropertyInfoCollection
    Dim t As System.Type = GetType(FinancialTransaction)
    retList.Add(t.GetProperty("EntityId"))
    retList.Add(t.GetProperty("Status"))
    retList.Add(t.GetProperty("BeginDateTime"))
    retList.Add(t.GetProperty("Destination"))
    retList.Add(t.GetProperty("DestinationSortOrder"))
    retList.Add(t.GetProperty("BusinessDay"))
    retList.Add(t.GetProperty("Category"))
    retList.Add(t.GetProperty("Brand"))
    retList.Add(t.GetProperty("NetAmount"))
    retList.Add(t.GetProperty("Amount"))
    retList.Add(t.GetProperty("Tax"))
    retList.Add(t.GetProperty("Quantity"))
    retList.Add(t.GetProperty("TransactionSummaryID"))
    retList.Add(t.GetProperty("TransactionCount"))
    retList.Add(t.GetProperty("TaxExempt"))
    Return retList
  End Function
  #End Region

  #End Region

  #Region " Overridden Methods "

  #Region " Items "

  ''' <summary>
  ''' Cached result of Items, and Nothing whenever it must be rebuilt. Every setter resets it, but
  ''' direct field assignments do not.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)
  ''' <summary>
  ''' Returns a list of name value pairs representing this object
  ''' </summary>
  <System.Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
      ' Built on first read after construction or after any setter change, then reused until the
      ' next change.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        ' Value-type fields are boxed into the dictionary at build time, so later field changes
        ' appear only once the cache has been cleared and rebuilt.
        _items.Add("EntityId", _entityId)
        _items.Add("Status", _status)
        _items.Add("BeginDateTime", _beginDateTime)
        _items.Add("Destination", _destination)
        _items.Add("DestinationSortOrder", _destinationSortOrder)
        _items.Add("BusinessDay", _businessDay)
        _items.Add("Category", _category)
        _items.Add("Brand", _brand)
        _items.Add("NetAmount", _netAmount)
        _items.Add("Amount", _amount)
        _items.Add("Tax", _tax)
        _items.Add("Quantity", _quantity)
        _items.Add("TransactionSummaryID", _transactionSummaryID)
        _items.Add("TransactionCount", _transactionCount)
        _items.Add("TaxExempt", _taxExempt)
      End If
      Return _items
    End Get
  End Property
  #End Region

  #End Region

End Class
End Namespace

' Holds one forecast record for an import: a store number, a business day, this-year and last-year
' sales and transaction counts, and a read-only flag, exposed to the import process through
' IImportable. An instance can be built from explicit values, an IDataReader row, a dictionary or
' another instance, and all but the copy constructor write the fields directly. Each property
' setter compares the old and new values and, on a change, discards the cached Items dictionary
' and raises OnPropertyChanged, so Items is rebuilt lazily from the current fields. Validation is
' also lazy: IsValid runs Validate once and keeps the result until ResetValidation clears the
' flag, and the outcome comes only from ExternalValidator when one is set. The metric, sales-item
' and inventory-item detail lists travel with the record but take no part in validation, Items or
' any constructor.
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports System.Text
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Imports RENVATEC.Utilities

''' <summary>
''' Represents a direct business object counterpart of a Forecast
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class ForecastImport
  Inherits EntityBase
  Implements IImportable

#Region " Class Member Declarations "
  ''' <summary>
  ''' Cached result of the last Validate call; it only means something while _hasBeenValidated is
  ''' True.
  ''' </summary>
  Private _isValid As Boolean
  ''' <summary>
  ''' Created once per instance and returned as-is by ValidationErrors; this class never adds
  ''' entries itself, so the list holds whatever code with access to it put there.
  ''' </summary>
  Private _validationErrors As New MxEventList
  Private _validator As IValidator
  ''' <summary>
  ''' Set by Validate and cleared only by ResetValidation; property setters leave it alone, so
  ''' IsValid can report a result computed before later edits.
  ''' </summary>
  Private _hasBeenValidated As Boolean = False
  Private _recordNumber As Integer
  ''' <summary>
  ''' The three detail lists start as empty instances, so their getters return Nothing only if a
  ''' caller assigns Nothing.
  ''' </summary>
  Private _metricDetails As MetricDetailImportList = New MetricDetailImportList()
  Private _salesItemDetails As SalesItemDetailImportList = New SalesItemDetailImportList()
  Private _inventoryItemDetails As InventoryItemDetailImportList = New InventoryItemDetailImportList()
  Private _forecastBasis As String
  Private _recordImported As Boolean = False
  ''' <summary>
  ''' Defaults to True, so a record counts as matching the header field count until a caller sets
  ''' FieldCountCorrect to False.
  ''' </summary>
  Private _fieldCountMatchesHeader As Boolean = True
#End Region

#Region " Public Properties "
  Property MetricDetails() As MetricDetailImportList
    Get
      Return _metricDetails
    End Get
    Set(ByVal value As MetricDetailImportList)
      _metricDetails = value
    End Set
  End Property

  Property SalesItemDetails() As SalesItemDetailImportList
    Get
      Return _salesItemDetails
    End Get
    Set(ByVal value As SalesItemDetailImportList)
      _salesItemDetails = value
    End Set
  End Property

  Property InventoryItemDetails() As InventoryItemDetailImportList
    Get
      Return _inventoryItemDetails
    End Get
    Set(ByVal value As InventoryItemDetailImportList)
      _inventoryItemDetails = value
    End Set
  End Property

  Property ForecastBasis() As String
    Get
      Return _forecastBasis
    End Get
    Set(ByVal value As String)
      _forecastBasis = value
    End Set
  End Property

  ''' <summary>
  ''' The getter returns a new empty dictionary on every read and the setter discards its value, so
  ''' entries added to the returned dictionary are lost; XmlIgnore keeps it out of XML
  ''' serialization.
  ''' </summary>
  <Xml.Serialization.XmlIgnore()> _
  Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
    Get
      Return New Dictionary(Of String, String)
    End Get
    Set(ByVal value As Dictionary(Of String, String))
      ' do nothing
    End Set
  End Property

  Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
    Get
      Return _recordNumber
    End Get
    Set(ByVal value As Integer)
      _recordNumber = value
    End Set
  End Property

  ''' <summary>
  ''' Widens the non-nullable EntityID into a Long?, so the result always has a value; for records
  ''' built from a reader or dictionary that value may be the Long.MinValue fallback those
  ''' constructors pass.
  ''' </summary>
  Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
    Return EntityID
  End Function

  'Create a record key that identifies the item being imported for validation errors.
  Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
    Get
      ' Built from StoreNumber and BusinessDay, e.g. store "105" gives "Store Number: 105 |
      ' Business Day: " followed by the DateTime's default string form; a Nothing StoreNumber
      ' yields an empty slot rather than an error.
      Dim sb As New StringBuilder
      sb.Append(String.Format("Store Number: {0} | ", StoreNumber))
      sb.Append(String.Format("Business Day: {0}", BusinessDay))
      Return sb.ToString
    End Get
  End Property

  Property RecordImported() As Boolean Implements IImportable.RecordImported
    Get
      Return _recordImported
    End Get
    Set(ByVal value As Boolean)
      _recordImported = value
    End Set
  End Property

  Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
    Get
      Return _fieldCountMatchesHeader
    End Get
    Set(ByVal value As Boolean)
      _fieldCountMatchesHeader = value
    End Set
  End Property

  ''' <summary>
  ''' Set a custom validator for this object.
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
    Get
      Return _validator
    End Get
    Set(ByVal value As IValidator)
      _validator = value
    End Set
  End Property

  ''' <summary>
  ''' Gets whether this object is in a valid state
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
    Get
      ' Only the first read, or the first read after ResetValidation, runs Validate; later reads
      ' return the cached _isValid even if fields or the validator have changed since.
      If Not _hasBeenValidated Then
        Me.Validate()
      End If
      Return _isValid
    End Get
  End Property

  ''' <summary>
  ''' Gets the collection of validation errors
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
    Get
      Return _validationErrors
    End Get
  End Property

  ''' <summary>
  ''' Clears only the flag; _isValid and ValidationErrors keep their contents until the next IsValid
  ''' read re-runs Validate. Call it after editing fields or replacing ExternalValidator.
  ''' </summary>
  Public Sub ResetValidation()
    Me._hasBeenValidated = False
  End Sub

  ''' <summary>
  ''' Validate this object
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub Validate()
    ' Starts as valid, so a record without an external validator always passes. The flag is set
    ' before the validator runs, so a validator that reads IsValid on this object gets the
    ' provisional True instead of recursing into Validate.
    _isValid = True
    _hasBeenValidated = True
    ' if an external validator is set, use it
    If _validator IsNot Nothing Then
      ' The validator's result replaces the default outright; nothing else in this class
      ' contributes to validity.
      _isValid = _validator.Validate(Me)
    End If

  End Sub


#End Region

#Region " Generated Public Properties "
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _generationDate As System.DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _storeNumber As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entityID As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _businessDay As System.DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _transactionCount As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _sales As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _lastYearTransactionCount As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _lastYearSales As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _readOnly As Nullable(Of Boolean)
  ''' <summary>
  ''' Lazily built snapshot behind Items; Nothing means it must be rebuilt. Every setter resets it
  ''' on a real change.
  ''' </summary>
  Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

#Region "Public Properties"

  Public Overridable Property GenerationDate() As System.DateTime
    Get
      Return Me._generationDate
    End Get
    Set(ByVal value As System.DateTime)
      ' DateTime is a value type, so CObj always boxes it to a non-Nothing object and the null
      ' branches never hold; the test reduces to Not Equals. Assigning the same value again
      ' therefore keeps the cache and raises no event. The other value-type setters below follow
      ' the same pattern.
      If (CObj(Me._generationDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Me._generationDate.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._generationDate) IsNot Nothing) Then
        Me._generationDate = value
        Me._items = Nothing
        Me.OnPropertyChanged("GenerationDate")
      End If
    End Set
  End Property

  Public Overridable Property StoreNumber() As String
    Get
      Return Me._storeNumber
    End Get
    Set(ByVal value As String)
      ' Three cases count as a change: Nothing to a string, one string to a different one
      ' (ordinal, case-sensitive Equals), or a string to Nothing. OrElse short-circuits, so Equals
      ' is only reached when _storeNumber already has a value, because the first clause catches
      ' the case where it is Nothing.
      If (Me._storeNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Me._storeNumber.Equals(value) = False) OrElse (value Is Nothing AndAlso Me._storeNumber IsNot Nothing) Then
        Me._storeNumber = value
        Me._items = Nothing
        Me.OnPropertyChanged("StoreNumber")
      End If
    End Set
  End Property

  Public Overridable Property EntityID() As Long
    Get
      Return Me._entityID
    End Get
    Set(ByVal value As Long)
      If (CObj(Me._entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Me._entityID.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._entityID) IsNot Nothing) Then
        Me._entityID = value
        Me._items = Nothing
        Me.OnPropertyChanged("EntityID")
      End If
    End Set
  End Property

  Public Overridable Property BusinessDay() As System.DateTime
    Get
      Return Me._businessDay
    End Get
    Set(ByVal value As System.DateTime)
      If (CObj(Me._businessDay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Me._businessDay.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._businessDay) IsNot Nothing) Then
        Me._businessDay = value
        Me._items = Nothing
        Me.OnPropertyChanged("BusinessDay")
      End If
    End Set
  End Property

  Public Overridable Property TransactionCount() As Double
    Get
      Return Me._transactionCount
    End Get
    Set(ByVal value As Double)
      ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so repeating NaN or
      ' switching the sign of zero raises no change notification. The same holds for Sales and
      ' both last-year values.
      If (CObj(Me._transactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Me._transactionCount.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._transactionCount) IsNot Nothing) Then
        Me._transactionCount = value
        Me._items = Nothing
        Me.OnPropertyChanged("TransactionCount")
      End If
    End Set
  End Property

  Public Overridable Property Sales() As Double
    Get
      Return Me._sales
    End Get
    Set(ByVal value As Double)
      If (CObj(Me._sales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Me._sales.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._sales) IsNot Nothing) Then
        Me._sales = value
        Me._items = Nothing
        Me.OnPropertyChanged("Sales")
      End If
    End Set
  End Property

  Public Overridable Property LastYearTransactionCount() As Double
    Get
      Return Me._lastYearTransactionCount
    End Get
    Set(ByVal value As Double)
      If (CObj(Me._lastYearTransactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Me._lastYearTransactionCount.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._lastYearTransactionCount) IsNot Nothing) Then
        Me._lastYearTransactionCount = value
        Me._items = Nothing
        Me.OnPropertyChanged("LastYearTransactionCount")
      End If
    End Set
  End Property

  Public Overridable Property LastYearSales() As Double
    Get
      Return Me._lastYearSales
    End Get
    Set(ByVal value As Double)
      If (CObj(Me._lastYearSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Me._lastYearSales.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._lastYearSales) IsNot Nothing) Then
        Me._lastYearSales = value
        Me._items = Nothing
        Me.OnPropertyChanged("LastYearSales")
      End If
    End Set
  End Property

  Public Overridable Property [ReadOnly]() As Nullable(Of Boolean)
    Get
      Return Me._readOnly
    End Get
    Set(ByVal value As Nullable(Of Boolean))
      ' Is Nothing on a Nullable(Of Boolean) tests for no value, so the outer clauses catch
      ' gaining or losing a value, and Equals compares the two Booleans only when both are
      ' present.
      If (Me._readOnly Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Me._readOnly.Equals(value) = False) OrElse (value Is Nothing AndAlso Me._readOnly IsNot Nothing) Then
        Me._readOnly = value
        Me._items = Nothing
        Me.OnPropertyChanged("ReadOnly")
      End If
    End Set
  End Property

#End Region

#Region "Constructors"

  ''' <summary>
  ''' Leaves every field at its type default (Nothing for StoreNumber and ReadOnly, zero for
  ''' numbers), not the sentinels that Empty and the reader constructor use.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Writes the fields directly, bypassing the setters, so no PropertyChanged is raised. _items is
  ''' still Nothing, so the first Items read reflects these values.
  ''' </summary>
  Public Sub New(ByVal generationDate As System.DateTime, ByVal storeNumber As String, ByVal entityID As Long, ByVal businessDay As System.DateTime, ByVal transactionCount As Double, ByVal sales As Double, ByVal lastYearTransactionCount As Double, ByVal lastYearSales As Double, ByVal [readOnly] As Nullable(Of Boolean))
    MyBase.New()
    Me._generationDate = generationDate
    Me._storeNumber = storeNumber
    Me._entityID = entityID
    Me._businessDay = businessDay
    Me._transactionCount = transactionCount
    Me._sales = sales
    Me._lastYearTransactionCount = lastYearTransactionCount
    Me._lastYearSales = lastYearSales
    Me._readOnly = [readOnly]
  End Sub


  Public Sub New(ByVal reader As IDataReader)
    ' Closes the reader after the single row is read; pass False through the other overload to
    ' keep reading further rows from the same reader.
    Me.New(reader, True)
  End Sub

  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    MyBase.New()
    ' Each column falls back to a sentinel such as MxConstants.DATETIME_NULL, Long.MinValue or
    ' Double.MinValue when TryGetValueFromReader cannot supply a value, so consumers must check
    ' for sentinels rather than for zero.
    Me._generationDate = DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "GenerationDate", MxConstants.DATETIME_NULL)
    ' StoreNumber falls back to Nothing here but to String.Empty in the dictionary constructor and
    ' in Empty, so code testing for a missing store number has to accept both.
    Me._storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
    Me._entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
    Me._businessDay = DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "BusinessDay", MxConstants.DATETIME_NULL)
    Me._transactionCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransactionCount", Double.MinValue)
    Me._sales = DataHelper.TryGetValueFromReader(Of Double)(reader, "Sales", Double.MinValue)
    Me._lastYearTransactionCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "LastYearTransactionCount", Double.MinValue)
    Me._lastYearSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "LastYearSales", Double.MinValue)
    Me._readOnly = DataHelper.TryGetValueFromReader(Of Nullable(Of Boolean))(reader, "ReadOnly", CType(Nothing, Nullable(Of Boolean)))
    If closeAfterRead Then
      reader.Close()
    End If

  End Sub

  Public Sub New(ByVal dictionary As IDictionary)
    MyBase.New()
    ' Uses the same keys and sentinels as the reader constructor except for StoreNumber; nothing
    ' is closed or disposed here.
    Me._generationDate = DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "GenerationDate", MxConstants.DATETIME_NULL)
    Me._storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
    Me._entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
    Me._businessDay = DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
    Me._transactionCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransactionCount", Double.MinValue)
    Me._sales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Sales", Double.MinValue)
    Me._lastYearTransactionCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "LastYearTransactionCount", Double.MinValue)
    Me._lastYearSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "LastYearSales", Double.MinValue)
    Me._readOnly = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Boolean))(dictionary, "ReadOnly", CType(Nothing, Nullable(Of Boolean)))
  End Sub

  Public Sub New(ByVal source As ForecastImport)
    MyBase.New()
    ' Unlike the other constructors, this one copies through the setters. Each value that differs
    ' from the type default raises OnPropertyChanged and clears _items. Only the nine data fields
    ' are copied: detail lists, ForecastBasis, RecordNumber, the validator and the import flags
    ' start fresh on the new instance.
    Me.GenerationDate = source.GenerationDate
    Me.StoreNumber = source.StoreNumber
    Me.EntityID = source.EntityID
    Me.BusinessDay = source.BusinessDay
    Me.TransactionCount = source.TransactionCount
    Me.Sales = source.Sales
    Me.LastYearTransactionCount = source.LastYearTransactionCount
    Me.LastYearSales = source.LastYearSales
    Me.[ReadOnly] = source.[ReadOnly]
  End Sub


#End Region

#Region "Public Shared Properties and Methods"

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As ForecastImport
  ''' <summary>
  ''' Returns an "empty" instance of ForecastImport
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  Public Shared ReadOnly Property [Empty]() As ForecastImport
    Get
      ' Created on first access and reused afterwards, so every caller gets the same instance and
      ' a property set on it is seen by all later readers of Empty.
      If _empty Is Nothing Then
        Dim emptyInstance As New ForecastImport
        With emptyInstance
          .GenerationDate = MxConstants.DATETIME_NULL
          .StoreNumber = String.Empty
          .EntityID = Long.MinValue
          .BusinessDay = MxConstants.DATETIME_NULL
          .TransactionCount = Double.MinValue
          .Sales = Double.MinValue
          .LastYearTransactionCount = Double.MinValue
          .LastYearSales = Double.MinValue
          .[ReadOnly] = CType(Nothing, Nullable(Of Boolean))
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  Public Shared Function PropertyInformation() As PropertyInfoCollection
    ' Lists the nine data properties in the same order as the full constructor and the Items keys.
    ' GetProperty returns Nothing for a name that no longer exists, so renaming a property without
    ' updating its string here puts a Nothing entry in the collection.
    Dim collection As New PropertyInfoCollection
    Dim myType As Type = GetType(ForecastImport)
    collection.Add(myType.GetProperty("GenerationDate"))
    collection.Add(myType.GetProperty("StoreNumber"))
    collection.Add(myType.GetProperty("EntityID"))
    collection.Add(myType.GetProperty("BusinessDay"))
    collection.Add(myType.GetProperty("TransactionCount"))
    collection.Add(myType.GetProperty("Sales"))
    collection.Add(myType.GetProperty("LastYearTransactionCount"))
    collection.Add(myType.GetProperty("LastYearSales"))
    collection.Add(myType.GetProperty("ReadOnly"))
    Return collection
  End Function

  Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    ' Returns the same nine-property set, since reader columns share the property names.
    Return PropertyInformation()
  End Function

#End Region

#Region "Other Properties and Methods"

  <Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' Rebuilt on the first read after construction or after any setter change, holding boxed
      ' copies of the current field values keyed by property name. Dictionary.Add throws on a
      ' duplicate key, so each key must stay distinct.
      If Me._items Is Nothing Then
        Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
        Me._items.Add("GenerationDate", Me._generationDate)
        Me._items.Add("StoreNumber", Me._storeNumber)
        Me._items.Add("EntityID", Me._entityID)
        Me._items.Add("BusinessDay", Me._businessDay)
        Me._items.Add("TransactionCount", Me._transactionCount)
        Me._items.Add("Sales", Me._sales)
        Me._items.Add("LastYearTransactionCount", Me._lastYearTransactionCount)
        Me._items.Add("LastYearSales", Me._lastYearSales)
        Me._items.Add("ReadOnly", Me._readOnly)
      End If
      Return Me._items
    End Get
  End Property

#End Region

End Class

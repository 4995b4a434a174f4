' Holds one row of a transaction budget import: a store number, a budget date, an optional budget
' value, forecast and transaction counts, and the Entity found for the store. A row can be built
' from a data reader, a dictionary, explicit values or another row, and it is validated lazily the
' first time IsValid is read. Each property setter that sees a real change clears the cached Items
' dictionary and raises PropertyChanged. The class's own handler for that event then resets the
' validation flag and error list, so the next IsValid read validates again. Items and
' PropertyInformation expose the same seven fields, under the names the reader and dictionary
' constructors read.
Imports Brinofen.Common.Data
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionBudgetImport
    Inherits EntityBase
    Implements IImportable

#Region " Validation "
    ''' <summary>
    ''' IsValid
    ''' </summary>
    ''' <remarks>
    ''' Indicates whether or not entity has passed all validation checks
    ''' </remarks>
    Private _isValid As Boolean
    ''' <summary>
    ''' The result is cached: Validate runs only when no pass has run since construction or since
    ''' the last property change.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            If Not _hasBeenValidated Then
                Validate()
            End If
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' Validate
    ''' </summary>
    ''' <remarks>
    ''' Executes validation rules and sets IsValid and ValidationErrors
    ''' </remarks>
    Private Sub Validate()

        ' Always set to true and only set to false when a error is found
        _isValid = True

        ' All three built-in checks run without stopping early, so one record can report several
        ' errors. For example, an empty store number with no Entity adds two messages.
        If String.IsNullOrEmpty(StoreNumber) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, "Import Record #" & RecordNumber & ": " & "Missing value for Store Number"))
        End If

        If Entity Is Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, "Import Record #" & RecordNumber & ": " & "Store Number '" & StoreNumber & "' does not exist"))
        End If

        ' The budget date counts as missing only when it equals MxConstants.DATE_NULL exactly.
        If BudgetDate = MxConstants.DATE_NULL Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, "Import Record #" & RecordNumber & ": " & "Missing value for Budget Date"))
        End If

        ' The external validator is consulted only when every built-in check passed, and its
        ' result replaces _isValid.
        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        ' Validate never clears _validationErrors itself. The list is emptied only by
        ' PropertyChangedHandler, so a pass after a change starts from an empty list.
        _hasBeenValidated = True
    End Sub

    ''' <summary>
    ''' The same list instance is returned to callers and cleared in place on each change, so a
    ''' caller holding it sees it empty after any property changes.
    ''' </summary>
    Private _validationErrors As New MxEventList
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' False at construction, so the first IsValid read always validates, including for rows whose
    ''' fields were set directly by a constructor without raising PropertyChanged.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False

    Private _validator As IValidator
    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    ''' <summary>
    ''' Each effective setter change lands here, which forces the next IsValid read to run Validate
    ''' again on the new values.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub

#End Region

#Region " Translations "

    <Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' A new empty dictionary is returned on every read and the setter discards its value,
            ' so translations added by a caller are never kept.
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))
        End Set
    End Property

#End Region

#Region " Import Properties "

    ''' <summary>
    ''' The record number is excluded from binary serialization, so a deserialized row reports zero.
    ''' </summary>
    <NonSerialized()> _
    Private _recordNumber As Int32
    Property RecordNumber() As Int32 Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Int32)
            _recordNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Always returns Nothing.
    ''' </summary>
    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        Return Nothing
    End Function

    Property RecordImported() As Boolean = False Implements IImportable.RecordImported

#End Region

    ''' <summary>
    ''' Defaults to True; nothing in this class changes it.
    ''' </summary>
    Property FieldCountCorrect() As Boolean = True Implements IImportable.FieldCountCorrect

    ''' <summary>
    ''' Returns the store number, or String.Empty when the store number is not set.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            ' If() turns a Nothing store number into String.Empty; an empty store number is
            ' returned as is.
            Return If(_storeNumber, String.Empty)
        End Get
    End Property

#Region " Constructors "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns fields directly instead of through the setters, so no PropertyChanged is raised and
    ''' Items is built from these values on first read.
    ''' </summary>
    Public Sub New(ByVal storeNumber As String, ByVal budgetDate As DateTime, ByVal budgetValue As Nullable(Of Decimal), ByVal entity As Entity, ByVal forecast As Nullable(Of Decimal), ByVal transactionCount As Nullable(Of Decimal), ByVal forecastTransactionCount As Nullable(Of Decimal))
        _storeNumber = storeNumber
        _budgetDate = budgetDate
        _budgetValue = budgetValue
        _entity = entity
        _forecast = forecast
        _transactionCount = transactionCount
        _forecastTransactionCount = forecastTransactionCount
    End Sub

    ''' <summary>
    ''' Closes the reader after reading the single row, by passing True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Missing or unreadable columns fall back to the given default: Nothing for the store
        ' number and nullable values, and Nothing for BudgetDate, which as a DateTime is
        ' DateTime.MinValue.
        _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _budgetDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "BudgetDate", Nothing)
        _budgetValue = DataHelper.TryGetValueFromReader(Of Nullable(Of Decimal))(reader, "BudgetValue", Nothing)
        _entity = DataHelper.TryGetValueFromReader(Of Entity)(reader, "Entity", Nothing)
        _forecast = DataHelper.TryGetValueFromReader(Of Nullable(Of Decimal))(reader, "Forecast", Nothing)
        _transactionCount = DataHelper.TryGetValueFromReader(Of Nullable(Of Decimal))(reader, "TransactionCount", Nothing)
        _forecastTransactionCount = DataHelper.TryGetValueFromReader(Of Nullable(Of Decimal))(reader, "ForecastTransactionCount", Nothing)
        ' When closeAfterRead is False the caller keeps ownership of the reader and must close it.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' Unlike the reader constructor, a missing store number becomes String.Empty here. Either
        ' way, validation reports it as missing.
        _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _budgetDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "BudgetDate", Nothing)
        _budgetValue = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "BudgetValue", Nothing)
        _entity = DataHelper.TryGetValueFromDictionary(Of Entity)(dictionary, "Entity", Nothing)
        _forecast = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "Forecast", Nothing)
        _transactionCount = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "TransactionCount", Nothing)
        _forecastTransactionCount = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "ForecastTransactionCount", Nothing)
    End Sub

    ''' <summary>
    ''' Copies through the setters, so changes raise PropertyChanged on the new row. RecordNumber,
    ''' ExternalValidator, RecordImported and FieldCountCorrect are not copied and keep their
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal source As TransactionBudgetImport)
        Me.StoreNumber = source.StoreNumber
        Me.BudgetDate = source.BudgetDate
        Me.BudgetValue = source.BudgetValue
        Me.Entity = source.Entity
        Me.Forecast = source.Forecast
        Me.TransactionCount = source.TransactionCount
        Me.ForecastTransactionCount = source.ForecastTransactionCount
    End Sub

#End Region

#Region " Properties "


    Private _storeNumber As String
    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            ' And binds tighter than Or, so this reads as three cases: Nothing to a value, a value
            ' to a different value, or a value to Nothing. The first case short-circuits before
            ' _storeNumber.Equals could run on Nothing. String.Equals is ordinal and
            ' case-sensitive, so "012" to "12" or "a1" to "A1" counts as a change.
            If _storeNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
                _storeNumber = value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    Private _budgetDate As DateTime
    Public Overridable Property BudgetDate() As DateTime
        Get
            Return _budgetDate
        End Get
        Set(ByVal value As DateTime)
            ' A boxed DateTime is never Nothing, so only the Equals comparison decides. Setting
            ' the value it already holds raises nothing.
            If CObj(_budgetDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _budgetDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_budgetDate) IsNot Nothing) Then
                _budgetDate = value
                _items = Nothing
                OnPropertyChanged("BudgetDate")
            End If
        End Set
    End Property

    Private _budgetValue As Nullable(Of Decimal)
    Public Overridable Property BudgetValue() As Nullable(Of Decimal)
        Get
            Return _budgetValue
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            ' Decimal.Equals compares values, so changing 1.0 to 1.00 raises nothing. A value to
            ' Nothing compares against a null box and counts as a change, while Nothing to Nothing
            ' matches neither case.
            If (Not _budgetValue.HasValue AndAlso value.HasValue) OrElse (_budgetValue.HasValue AndAlso Not _budgetValue.Value.Equals(value)) Then
                _budgetValue = value
                _items = Nothing
                OnPropertyChanged("BudgetValue")
            End If
        End Set
    End Property

    Private _entity As Entity
    Public Overridable Property Entity() As Entity
        Get
            Return _entity
        End Get
        Set(ByVal value As Entity)
            ' Follows the same three-case pattern as StoreNumber and relies on Entity.Equals to
            ' decide whether the entity differs.
            If _entity Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property

    Private _forecast As Nullable(Of Decimal)
    Public Overridable Property Forecast() As Nullable(Of Decimal)
        Get
            Return _forecast
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If (Not _forecast.HasValue AndAlso value.HasValue) OrElse (_forecast.HasValue AndAlso Not _forecast.Value.Equals(value)) Then
                _forecast = value
                _items = Nothing
                OnPropertyChanged("Forecast")
            End If
        End Set
    End Property

    Private _transactionCount As Nullable(Of Decimal)
    Public Overridable Property TransactionCount() As Nullable(Of Decimal)
        Get
            Return _transactionCount
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If (Not _transactionCount.HasValue AndAlso value.HasValue) OrElse (_transactionCount.HasValue AndAlso Not _transactionCount.Value.Equals(value)) Then
                _transactionCount = value
                _items = Nothing
                OnPropertyChanged("TransactionCount")
            End If
        End Set
    End Property

    Private _forecastTransactionCount As Nullable(Of Decimal)
    Public Overridable Property ForecastTransactionCount() As Nullable(Of Decimal)
        Get
            Return _forecastTransactionCount
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            If (Not _forecastTransactionCount.HasValue AndAlso value.HasValue) OrElse (_forecastTransactionCount.HasValue AndAlso Not _forecastTransactionCount.Value.Equals(value)) Then
                _forecastTransactionCount = value
                _items = Nothing
                OnPropertyChanged("ForecastTransactionCount")
            End If
        End Set
    End Property


#End Region

#Region " ToDictionary "

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Items is built lazily and kept. Each property setter resets it to Nothing when its
            ' value changes.
            If _items Is Nothing Then
                ' The keys match the property names and the names the reader and dictionary
                ' constructors look up. The same instance is returned until a setter clears it, so
                ' changes a caller makes to it persist until then.
                _items = New Dictionary(Of String, Object)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("BudgetDate", _budgetDate)
                _items.Add("BudgetValue", _budgetValue)
                _items.Add("Entity", _entity)
                _items.Add("Forecast", _forecast)
                _items.Add("TransactionCount", _transactionCount)
                _items.Add("ForecastTransactionCount", _forecastTransactionCount)
            End If
            Return _items
        End Get
    End Property

#End Region

    ''' <summary>
    ''' One shared instance is created on first read and returned to every caller, so a change made
    ''' to it is seen by all of them.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionBudgetImport
        Get
            If _empty Is Nothing Then
                _empty = New TransactionBudgetImport
                With _empty
                    ' The field starts as Nothing, so this assignment counts as a change and
                    ' raises PropertyChanged on the new instance.
                    .StoreNumber = String.Empty
                    ' The field already holds DateTime.MinValue, so no event is raised here.
                    .BudgetDate = DateTime.MinValue
                    .BudgetValue = Nothing
                    .Entity = Nothing
                    .Forecast = Nothing
                    .TransactionCount = Nothing
                    .ForecastTransactionCount = Nothing
                End With
            End If
            Return _empty
        End Get
    End Property

    Private Shared _empty As TransactionBudgetImport
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Builds a new collection by reflection on each call, in the order the properties are
    ''' declared. A renamed property must also be renamed here, because GetProperty returns Nothing
    ''' for an unknown name.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        Dim t As Type = GetType(TransactionBudgetImport)
        pic.Add(t.GetProperty("StoreNumber"))
        pic.Add(t.GetProperty("BudgetDate"))
        pic.Add(t.GetProperty("BudgetValue"))
        pic.Add(t.GetProperty("Entity"))
        pic.Add(t.GetProperty("Forecast"))
        pic.Add(t.GetProperty("TransactionCount"))
        pic.Add(t.GetProperty("ForecastTransactionCount"))

        Return pic
    End Function

    ''' <summary>
    ''' Returns the same set and order as PropertyInformation, since reader columns use the same
    ''' names.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
End Class

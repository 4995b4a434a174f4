Imports Brinofen.Modules
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

''' <summary>
''' Import row for one unit conversion. IsValid caches its result, so re-validation happens only
''' after the validation state is reset.
''' </summary>
<Serializable()> _
Public Class UnitsofMeasureImport
	Inherits Brinofen.Common.Domain.EntityBase
	Implements IImportable
	''' <summary>
	''' Starts True, so a record counts as correctly sized unless the importer marks it
	''' otherwise.
	''' </summary>
	Private _fieldCountCorrect As Boolean = True
	Private _recordImported As Boolean = False
	Private _recordNumber As Integer
	Private _validationErrors As New Brinofen.BusinessObjects.MxEventList()
	Private _validator As IValidator
	Private _isValid As Boolean
	Private _hasBeenValidated As Boolean = False
       Private _ConversionExists As Boolean = False

       Public Property ConversionExists As Boolean
           Get
               Return _ConversionExists
           End Get
           Set(ByVal value As Boolean)
               _ConversionExists = value
           End Set
       End Property

	''' <summary>
	''' Appends to _validationErrors without clearing it. Repeated runs without a reset would
	''' add duplicate messages.
	''' </summary>
	Private Sub Validate()
		' Starts valid and lets each failed check turn it off, so every missing field is
		' reported, not just the first.
		Me._isValid = True

		'check for required properties here
           If String.IsNullOrEmpty(Me.FromUnitName) Then
               _isValid = False
               ' For record 7 this reads "Import Record #7: Missing From Unit Name".
               _validationErrors.Add(New MxEvent(MxEvent.EventType.eError, String.Format("Import Record #{0}: Missing From Unit Name", RecordNumber)))
           End If
           If String.IsNullOrEmpty(Me.ToUnitName) Then
               _isValid = False
               _validationErrors.Add(New MxEvent(MxEvent.EventType.eError, String.Format("Import Record #{0}: Missing To Unit Name", RecordNumber)))
           End If
           ' Zero and negatives fail. Decimal.MinValue, the default when the reader or dictionary
           ' lacks the column, also fails here.
           If Me.ConversionRate <= 0 Then
               _isValid = False
               _validationErrors.Add(New MxEvent(MxEvent.EventType.eError, String.Format("Import Record #{0}: Invalid Conversion Rate", RecordNumber)))
           End If

		'check for other validation rules here
		If Me._isValid Then
			' The external validator runs only when the built-in checks pass, so it can rely
			' on both names being set and the rate being positive.
			If Me._validator IsNot Nothing Then
				Me._isValid = Me._validator.Validate(Me)
			End If
		End If
		' Once set, later IsValid calls return the cached _isValid without re-running any
		' checks, until a property changes.
		Me._hasBeenValidated = True
	End Sub

	''' <summary>
	''' Ducktyping for IValidator.IsValid.
	''' </summary>
	Public ReadOnly Property IsValid() As Boolean Implements Brinofen.BusinessObjects.IValidatable.IsValid
		Get
			' Validation is lazy: it first runs when IsValid is read, not when the record is
			' built.
			If Me._hasBeenValidated = False Then
				Me.Validate()
			End If

			Return Me._isValid
		End Get
	End Property

	''' <summary>
	''' Additional Validation Rules for object that are named, or performed against the Domain Object
	''' </summary>
	Public Property ExternalValidator() As IValidator Implements Brinofen.BusinessObjects.IValidatable.ExternalValidator
		Get
			Return Me._validator
		End Get
		Set(ByVal Value As IValidator)
			Me._validator = Value
		End Set
	End Property


	''' <summary>
	''' Collection of Validation Error Messages
	''' </summary>
	Public ReadOnly Property ValidationErrors() As Brinofen.BusinessObjects.MxEventList Implements Brinofen.BusinessObjects.IValidatable.ValidationErrors
		Get
			Return Me._validationErrors
		End Get
	End Property


	''' <summary>
	''' Resets the validation state when a property changes
	''' </summary>
	Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
		' Clearing both the flag and the list keeps the next Validate from stacking messages
		' on top of stale ones.
		Me._hasBeenValidated = False
		Me._validationErrors.Clear()
	End Sub

	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	' IImportable interface implementation
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

	Public Property FieldCountCorrect() As Boolean Implements Brinofen.BusinessObjects.IImportable.FieldCountCorrect
		Get
			Return Me._fieldCountCorrect
		End Get
		Set(ByVal Value As Boolean)
			Me._fieldCountCorrect = Value
		End Set
	End Property

	''' <summary>
	''' Unique Identifier for Entity
	''' </summary>
	Public Function GetEntityID() As System.Nullable(Of Long) Implements Brinofen.BusinessObjects.IImportable.GetEntityID
           ' The record has no persistent identity, so no ID is ever returned.
           Return Nothing
	End Function


	''' <summary>
	''' Text identifier of Record
	''' </summary>
	Public ReadOnly Property RecordIdentifier() As String Implements Brinofen.BusinessObjects.IImportable.RecordIdentifier
		Get
			' Gives e.g. "From Unit Name: kg | To Unit Name: g" to identify the row in import
			' messages.
			Dim sb As New System.Text.StringBuilder()
               sb.Append(String.Format("From Unit Name: {0} | ", FromUnitName))
               sb.Append(String.Format("To Unit Name: {0}", ToUnitName))

			Return sb.ToString()
		End Get
	End Property

	''' <summary>
	''' Defines whether or not the record was imported
	''' </summary>
	Public Property RecordImported() As Boolean Implements Brinofen.BusinessObjects.IImportable.RecordImported
		Get
			Return Me._recordImported
		End Get
		Set(ByVal Value As Boolean)
			Me._recordImported = Value
		End Set
	End Property


	''' <summary>
	''' Translations for Hash columns
	''' </summary>
	<XmlIgnore()> _
	Public Property Translations() As Generic.Dictionary(Of String, String) Implements Brinofen.BusinessObjects.IImportable.Translations

		Get
			' A fresh empty dictionary on every read, so entries added to the result are lost.
			Return New Generic.Dictionary(Of String, String)()
		End Get
		Set(ByVal Value As Generic.Dictionary(Of String, String))
			' Tricky, we never store this data to persistence
		End Set

	End Property

	''' <summary>
	''' Record Number if file being imported
	''' </summary>
	Public Property RecordNumber() As Integer Implements Brinofen.BusinessObjects.IImportable.RecordNumber

		Get
			Return Me._recordNumber
		End Get
		Set(ByVal Value As Integer)
			Me._recordNumber = Value
		End Set
	End Property

#Region " Private DataMembers Region "
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _fromUnitName As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _fromUnitDescription As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _toUnitName As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _toUnitDescription As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _conversionRate As Decimal
       Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

#Region " Immutable Public Properties "
#End Region

#Region " Immutable Protected Properties "
#End Region

#Region " Mutable Public Properties "
       Public Overridable Property FromUnitName() As String
           Get
               Return Me._fromUnitName
           End Get
           Set(ByVal Value As String)
               ' VB string <> treats Nothing and "" as equal, so switching between them neither
               ' stores the value nor raises a change.
               'reset the items to trigger a new parent export
               Me._items = Nothing
               If Me._fromUnitName <> Value Then
                       Me._fromUnitName = Value
                       OnPropertyChanged("FromUnitName")
               End If
           End Set
       End Property


       Public Overridable Property FromUnitDescription() As String
           Get
               Return Me._fromUnitDescription
           End Get
           Set(ByVal Value As String)
               'reset the items to trigger a new parent export
               Me._items = Nothing
               If Me._fromUnitDescription <> Value Then
                       Me._fromUnitDescription = Value
                       OnPropertyChanged("FromUnitDescription")
               End If
           End Set
       End Property


       Public Overridable Property ToUnitName() As String
           Get
               Return Me._toUnitName
           End Get
           Set(ByVal Value As String)
               'reset the items to trigger a new parent export
               Me._items = Nothing
               If Me._toUnitName <> Value Then
                       Me._toUnitName = Value
                       OnPropertyChanged("ToUnitName")
               End If
           End Set
       End Property


       Public Overridable Property ToUnitDescription() As String
           Get
               Return Me._toUnitDescription
           End Get
           Set(ByVal Value As String)
               'reset the items to trigger a new parent export
               Me._items = Nothing
               If Me._toUnitDescription <> Value Then
                       Me._toUnitDescription = Value
                       OnPropertyChanged("ToUnitDescription")
               End If
           End Set
       End Property


       Public Overridable Property ConversionRate() As Decimal
           Get
               Return Me._conversionRate
           End Get
           Set(ByVal Value As Decimal)
               ' Only a real value change raises the event, but Items is rebuilt after any
               ' assignment.
               'reset the items to trigger a new parent export
               Me._items = Nothing
               If Me._conversionRate <> Value Then
                       Me._conversionRate = Value
                       OnPropertyChanged("ConversionRate")
               End If
           End Set
       End Property


#End Region

#Region " Constructors "

       Public Sub New()
       End Sub

       ''' <summary>
       ''' Writes the fields directly, so no change events fire and the record number stays 0.
       ''' </summary>
       Public Sub New(ByVal fromUnitName As String, ByVal fromUnitDescription As String, ByVal toUnitName As String, ByVal toUnitDescription As String, ByVal conversionRate As Decimal)
           Me._fromUnitName = fromUnitName
           Me._fromUnitDescription = fromUnitDescription
           Me._toUnitName = toUnitName
           Me._toUnitDescription = toUnitDescription
           Me._conversionRate = conversionRate

       End Sub

       ''' <summary>
       ''' Populates a new instance from an IDataReader
       ''' </summary>
       Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
           ' Missing string columns become Nothing, which the required-name checks treat as
           ' missing.
           Me._fromUnitName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FromUnitName", Nothing)
           Me._fromUnitDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FromUnitDescription", Nothing)
           Me._toUnitName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ToUnitName", Nothing)
           Me._toUnitDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ToUnitDescription", Nothing)
           ' A missing rate becomes Decimal.MinValue, so such a record can never pass validation.
           Me._conversionRate = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "ConversionRate", Decimal.MinValue)

           ' Defaults to closing the reader after one record. Pass False when reading further
           ' rows from the same reader.
           If closeAfterRead Then
               reader.Close()
           End If
       End Sub

       ''' <summary>
       ''' Populates a new instance from a Dictionary
       ''' </summary>
       Public Sub New(ByVal dictionary As IDictionary)
           ' Missing keys become String.Empty here, not Nothing as in the reader constructor.
           ' Both fail the required-name checks.
           Me._fromUnitName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FromUnitName", String.Empty)
           Me._fromUnitDescription = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FromUnitDescription", String.Empty)
           Me._toUnitName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ToUnitName", String.Empty)
           Me._toUnitDescription = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ToUnitDescription", String.Empty)
           Me._conversionRate = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "ConversionRate", Decimal.MinValue)

       End Sub

       ''' <summary>
       ''' Copy Constructor
       ''' </summary>
       Public Sub New(ByVal source As UnitsofMeasureImport)
           'to ensure property change logic executes, we will populate via public properties
           Me.FromUnitName = source.FromUnitName
           ' Only the five unit fields are copied. Record number, validator, import flags and
           ' validation state keep their defaults.
           Me.FromUnitDescription = source.FromUnitDescription
           Me.ToUnitName = source.ToUnitName
           Me.ToUnitDescription = source.ToUnitDescription
           Me.ConversionRate = source.ConversionRate

       End Sub

#End Region

#Region " Helper Region "

       ''' <summary>
       ''' Dictionary of Property Values
       ''' </summary>
       <XmlIgnore()> _
       Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
           Get
               ' Built lazily and cached until a setter sets _items back to Nothing.
               If Me._items Is Nothing Then
                   Me._items = New Generic.Dictionary(Of String, Object)

                       ' The keys must match the property names listed in PropertyInformation.
                       Me._items.Add("FromUnitName", Me._fromUnitName)
                       Me._items.Add("FromUnitDescription", Me._fromUnitDescription)
                       Me._items.Add("ToUnitName", Me._toUnitName)
                       Me._items.Add("ToUnitDescription", Me._toUnitDescription)
                       Me._items.Add("ConversionRate", Me._conversionRate)

               End If

               Return Me._items
           End Get
       End Property
       ''' <summary>
       ''' Empty or Unitialized Object
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private Shared _empty As UnitsofMeasureImport
       Public Shared ReadOnly Property Empty() As UnitsofMeasureImport
           Get
               ' A single mutable instance is shared by every caller, so setting a property on
               ' Empty changes it for all of them.
               If _empty Is Nothing Then
                   'unfortunately, we cannot make this new object Shared ReadOnly
                   'for now we accept that this property can break the shared member 
                   Dim emptyInstance As New UnitsofMeasureImport()

                   With emptyInstance
                           .FromUnitName = String.Empty
                           .FromUnitDescription = String.Empty
                           .ToUnitName = String.Empty
                           .ToUnitDescription = String.Empty
                           ' Same sentinel as a missing rate, so Empty never passes validation.
                           .ConversionRate = Decimal.MinValue
                   End With
                   _empty = emptyInstance

               End If

               Return _empty
           End Get
       End Property

       ''' <summary>
       ''' Note: Do not delete this method.
       ''' 
       ''' If this method does not exist in the domain object, dyanmic fields on
       ''' screens will not render correctly
       ''' </summary>
       Public Shared Function PropertyInformation() As PropertyInfoCollection

           ' Order and names here set which properties the dynamic fields show. GetProperty
           ' returns Nothing for a name that does not exist.
           Dim collection As New PropertyInfoCollection()
           Dim objectType As Type = GetType(UnitsofMeasureImport)

               collection.Add(objectType.GetProperty("FromUnitName"))
               collection.Add(objectType.GetProperty("FromUnitDescription"))
               collection.Add(objectType.GetProperty("ToUnitName"))
               collection.Add(objectType.GetProperty("ToUnitDescription"))
               collection.Add(objectType.GetProperty("ConversionRate"))

               Return collection

       End Function


       ''' <summary>
       ''' Note: Do not delete this method.
       ''' </summary>
       ''' <remarks>
       ''' This assumes that the domain object is hydrated (ie. re-hydrated) from a 
       ''' reader that contains instances of all the properties of the class.
       ''' If that is not the case you will have to override this method in the   
       ''' domain object class.
       ''' </remarks>
       Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
           ' Assumes the reader carries a column for every property returned by
           ' PropertyInformation.
           Return PropertyInformation()
       End Function

#End Region

   End Class

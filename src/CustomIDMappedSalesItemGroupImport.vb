' Holds one sales item group import record, keyed by an external link ID, and checks it once
' before it is imported. A record can be built empty, from explicit values, from a data reader
' row, from a dictionary, or as a copy of another record. Reading IsValid runs Validate lazily the
' first time, which fills ValidationErrors and caches the outcome. Later property changes do not
' re-run the checks, so set every value and ExternalValidator before that first read. Each of the
' eight data property setters clears the cached Items dictionary, so Items always reflects current
' field values when next read.
Imports System.Xml.Serialization
Imports System.Text
Imports RENVATEC.Utilities
<Serializable()> _
Public Class CustomIDMappedSalesItemGroupImport
	Inherits MxBusinessObject
	Implements IImportable
		''' <summary>
		''' _isValid and _hasBeenValidated cache the outcome of Validate, _validationErrors
		''' accumulates its messages, and _validator is an optional second stage that runs only
		''' after the built-in checks pass.
		''' </summary>
		Private _isValid As Boolean, _validationErrors As MxEventList = New MxEventList(), _validator As IValidator, _hasBeenValidated As Boolean = False

		<XmlIgnore()> _
		Public Property Translations() As System.Collections.Generic.Dictionary(Of String, [String]) Implements IImportable.Translations
			Get
				' Every read returns a fresh empty dictionary and the setter discards its value,
				' so entries added by a caller are never kept.
				Return New System.Collections.Generic.Dictionary(Of String, String)()
			End Get
			Set(ByVal value As Dictionary(Of String, String))
			End Set
		End Property
		Private _recordNumber As Integer

		Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
			Get
				Return _recordNumber
			End Get
			Set(ByVal value As Integer)
				_recordNumber = value
			End Set
		End Property

		Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
			Get
				' The three parts are joined with a trailing separator; for example group "A",
				' description "Bar" and ID 7 give "Group: A | Description: Bar | External ID: 7 |
				' ".
				Dim s As StringBuilder = New StringBuilder()
				s.Append(String.Format("Group: {0} | ", SalesItemGroup))
				s.Append(String.Format("Description: {0} | ", Description))
				s.Append(String.Format("External ID: {0} | ", ExternalLinkID))
				Return s.ToString()
			End Get
		End Property

		Private _recordImported As Boolean = False

		Public Property RecordImported() As Boolean Implements IImportable.RecordImported
			Get
				Return _recordImported
			End Get
			Set(ByVal value As Boolean)
				_recordImported = value
			End Set
		End Property

		Private _fieldCountCorrect As Boolean = True

		Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
			Get
				Return _fieldCountCorrect
			End Get
			Set(ByVal value As Boolean)
				_fieldCountCorrect = value
			End Set
		End Property

		Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
			Get
				Return _validator
			End Get
			Set(ByVal value As IValidator)
				_validator = value
			End Set
		End Property

		''' <summary>
		''' Returns the validity of the current object's state. Performs full
		''' validation of the object the first time it is called. From that point
		''' forward, the cached value is returned.
		''' </summary>
		''' <remarks>
		''' When an external validator is assigned, it performs deeper validation
		''' after the values that are within the class's scope have passed.
		''' </remarks>
		''' <seealso>IValidator</seealso>
		Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
			Get
				' Validate runs only on the first read, so a record changed afterwards keeps its
				' earlier result and its error list is not rebuilt.
				If (Not _hasBeenValidated) Then
						Validate()
				End If
				Return _isValid
			End Get
		End Property

		''' <summary>
		''' Provides descriptions of errors that cause IsValid 
		''' to return false
		''' </summary>
		Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
			Get
				Return _validationErrors
			End Get
		End Property

		''' <summary>
		''' There is no integration constraint with this import, always returns NULL.
		''' </summary>
		Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
			Return Nothing
		End Function

		''' <summary>
		''' Validates the values of this import record.
		''' </summary>

           Private Sub Validate()
               ' Starting true and clearing the flag on each failed check collects every problem
               ' in one pass instead of stopping at the first.
               _isValid = True

               ' IsNullOrEmpty covers both missing-value markers: Nothing from the reader
               ' constructor and String.Empty from the dictionary constructor and Empty. A value
               ' of only spaces still passes.
               If String.IsNullOrEmpty(SalesItemGroup) Then
                   _isValid = False
                   _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Sales Item Group", RecordNumber)))
               End If

               If String.IsNullOrEmpty(Description) Then
                   _isValid = False
                   _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Description", RecordNumber)))
               End If

               ' Zero and negatives fail, including the Integer.MinValue marker; a dictionary
               ' without an ExternalLinkID key therefore yields Integer.MinValue and an error
               ' here.
               If ExternalLinkID <= 0 Then
                   _isValid = False
                   _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: External Link ID", RecordNumber)))
               End If

               ' The external validator's Boolean replaces _isValid, and this method adds no
               ' messages for it to ValidationErrors.
               If _isValid AndAlso _validator IsNot Nothing Then
                   _isValid = _validator.Validate(Me)
               End If

               ' Set last so that later reads of IsValid return the cached _isValid without
               ' repeating the checks.
               _hasBeenValidated = True
           End Sub

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesItemGroupID As Long
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesItemGroup As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _description As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _externalLinkID As Integer
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _operation As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _importCacheKeyExtras As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _importMapSourceID As Long
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _importEntityID As Long

		Public Overridable Property SalesItemGroupID() As Long
			Get
				Return _salesItemGroupID
			End Get
			Set(ByVal value As Long)
				' The cache is dropped before the comparison, so even assigning an unchanged value
				' forces Items to be rebuilt; only a real change raises OnPropertyChanged.
				_items = Nothing
				If _salesItemGroupID <> value Then
					_salesItemGroupID = value
					OnPropertyChanged("SalesItemGroupID")
				End If
			End Set
		End Property

		Public Overridable Property SalesItemGroup() As String
			Get
				Return _salesItemGroup
			End Get
			Set(ByVal value As String)
				_items = Nothing
				' VB string comparison treats Nothing and "" as equal, so replacing Nothing with
				' String.Empty raises no change event and leaves the field as Nothing.
				If _salesItemGroup <> value Then
					_salesItemGroup = value
					OnPropertyChanged("SalesItemGroup")
				End If
			End Set
		End Property

		Public Overridable Property Description() As String
			Get
				Return _description
			End Get
			Set(ByVal value As String)
				_items = Nothing
				If _description <> value Then
					_description = value
					OnPropertyChanged("Description")
				End If
			End Set
		End Property

		Public Overridable Property ExternalLinkID() As Integer
			Get
				Return _externalLinkID
			End Get
			Set(ByVal value As Integer)
				_items = Nothing
				If _externalLinkID <> value Then
					_externalLinkID = value
					OnPropertyChanged("ExternalLinkID")
				End If
			End Set
		End Property

		Public Overridable Property Operation() As String
			Get
				Return _operation
			End Get
			Set(ByVal value As String)
				_items = Nothing
				If _operation <> value Then
					_operation = value
					OnPropertyChanged("Operation")
				End If
			End Set
		End Property

		Public Overridable Property ImportCacheKeyExtras() As String
			Get
				Return _importCacheKeyExtras
			End Get
			Set(ByVal value As String)
				_items = Nothing
				If _importCacheKeyExtras <> value Then
					_importCacheKeyExtras = value
					OnPropertyChanged("ImportCacheKeyExtras")
				End If
			End Set
		End Property

		Public Overridable Property ImportMapSourceID() As Long
			Get
				Return _importMapSourceID
			End Get
			Set(ByVal value As Long)
				_items = Nothing
				If _importMapSourceID <> value Then
					_importMapSourceID = value
					OnPropertyChanged("ImportMapSourceID")
				End If
			End Set
		End Property

		Public Overridable Property ImportEntityID() As Long
			Get
				Return _importEntityID
			End Get
			Set(ByVal value As Long)
				_items = Nothing
				If _importEntityID <> value Then
					_importEntityID = value
					OnPropertyChanged("ImportEntityID")
				End If
			End Set
		End Property

#Region " Class Implementation "
		'''	<summary>
		'''	Returns a new instance of the CustomIDMappedSalesItemGroupImport class.
		'''	</summary>

		Public Sub New()
		End Sub

           ''' <summary>
           ''' Assigns the backing fields directly, so no property change events are raised and
           ''' Items stays unbuilt until it is first read.
           ''' </summary>
           Public Sub New(ByVal salesItemGroupID As long, ByVal salesItemGroup As string, ByVal description As string, ByVal externalLinkID As integer, ByVal operation As string, ByVal importCacheKeyExtras As string, ByVal importMapSourceID As long, ByVal importEntityID As long)
			_salesItemGroupID = salesItemGroupID
			_salesItemGroup = salesItemGroup
			_description = description
			_externalLinkID = externalLinkID
			_operation = operation
			_importCacheKeyExtras = importCacheKeyExtras
			_importMapSourceID = importMapSourceID
			_importEntityID = importEntityID
           End Sub

           ''' <summary>
           ''' A column the helper cannot read leaves the MinValue marker for numbers and Nothing
           ''' for strings. With the default closeAfterRead the reader is closed here, so a caller
           ''' reading several rows from one reader must pass False.
           ''' </summary>
           Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = true)
               _salesItemGroupID = MxDataUtility.TryGetValueFromReader(reader, "SalesItemGroupID", Long.MinValue)
               _salesItemGroup = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemGroup", Nothing)
               _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
               _externalLinkID = MxDataUtility.TryGetValueFromReader(reader, "ExternalLinkID", Integer.MinValue)
               _operation = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Operation", Nothing)
               _importCacheKeyExtras = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ImportCacheKeyExtras", Nothing)
               _importMapSourceID = MxDataUtility.TryGetValueFromReader(reader, "ImportMapSourceID", Long.MinValue)
               _importEntityID = MxDataUtility.TryGetValueFromReader(reader, "ImportEntityID", Long.MinValue)
               If closeAfterRead Then
               reader.Close()
               End If
           End Sub

           ''' <summary>
           ''' Missing keys give String.Empty for strings rather than the reader constructor's
           ''' Nothing; both fail the IsNullOrEmpty checks in Validate.
           ''' </summary>
           Public Sub New(ByVal dictionary As System.Collections.IDictionary)
               _salesItemGroupID = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemGroupID", Long.MinValue)
               _salesItemGroup = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemGroup", String.Empty)
               _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
               _externalLinkID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExternalLinkID", Integer.MinValue)
               _operation = MxDataUtility.TryGetValueFromDictionary(dictionary, "Operation", String.Empty)
               _importCacheKeyExtras = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportCacheKeyExtras", String.Empty)
               _importMapSourceID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportMapSourceID", Long.MinValue)
               _importEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportEntityID", Long.MinValue)
           End Sub

           ''' <summary>
           ''' Copies only the eight data values, through the setters, so each value that differs
           ''' from the new instance's default raises OnPropertyChanged. RecordNumber, import flags,
           ''' the validator and validation results are not copied.
           ''' </summary>
           Public Sub New(ByVal source As CustomIDMappedSalesItemGroupImport)
               SalesItemGroupID = source.SalesItemGroupID 
               SalesItemGroup = source.SalesItemGroup 
               Description = source.Description 
               ExternalLinkID = source.ExternalLinkID 
               Operation = source.Operation 
               ImportCacheKeyExtras = source.ImportCacheKeyExtras 
               ImportMapSourceID = source.ImportMapSourceID 
               ImportEntityID = source.ImportEntityID 
           End Sub

           ''' <summary>
           ''' Cached snapshot of the field values, built by Items and cleared by every data
           ''' property setter.
           ''' </summary>
           Private _items As System.Collections.Generic.Dictionary(Of [String], Object)

           <XmlIgnore()>
           Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of [String], Object)
               Get
                   ' Built lazily in a fixed key order; values are captured at build time, so
                   ' direct field writes that bypass the setters would leave the snapshot stale.
                   If _items Is Nothing Then
                   _items = New System.Collections.Generic.Dictionary(Of [String], Object)()
                   _items.Add("SalesItemGroupID", _salesItemGroupID)
                   _items.Add("SalesItemGroup", _salesItemGroup)
                   _items.Add("Description", _description)
                   _items.Add("ExternalLinkID", _externalLinkID)
                   _items.Add("Operation", _operation)
                   _items.Add("ImportCacheKeyExtras", _importCacheKeyExtras)
                   _items.Add("ImportMapSourceID", _importMapSourceID)
                   _items.Add("ImportEntityID", _importEntityID)
                   End If
                   Return _items
               End Get
           End Property 

		''' <summary>
		'''	Returns a pointer to the empty instance of this class
		'''	</summary>

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As CustomIDMappedSalesItemGroupImport
		Public Shared ReadOnly Property [Empty]() As CustomIDMappedSalesItemGroupImport
			Get
				' Created once on first access and then shared; its properties remain publicly
				' settable, so a change through one caller is seen by every later user of Empty.
				If _empty Is Nothing Then
					Dim emptyInstance As New CustomIDMappedSalesItemGroupImport()
					With emptyInstance
						' MinValue for numbers and String.Empty for strings are the same
						' missing-value markers used by the reader and dictionary constructors, so
						' Empty fails every check in Validate.
						.SalesItemGroupID = Long.MinValue
						.SalesItemGroup = String.Empty
						.Description = String.Empty
						.ExternalLinkID = Integer.MinValue
						.Operation = String.Empty
						.ImportCacheKeyExtras = String.Empty
						.ImportMapSourceID = Long.MinValue
						.ImportEntityID = Long.MinValue
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			' A new collection is built on each call, in the same order as the Items keys; the
			' names passed to GetProperty must match the property names exactly.
			Dim propertyInformations As RENVATEC.Utilities.PropertyInfoCollection = New RENVATEC.Utilities.PropertyInfoCollection()
			With GetType(CustomIDMappedSalesItemGroupImport)
				propertyInformations.Add(.GetProperty("SalesItemGroupID"))
				propertyInformations.Add(.GetProperty("SalesItemGroup"))
				propertyInformations.Add(.GetProperty("Description"))
				propertyInformations.Add(.GetProperty("ExternalLinkID"))
				propertyInformations.Add(.GetProperty("Operation"))
				propertyInformations.Add(.GetProperty("ImportCacheKeyExtras"))
				propertyInformations.Add(.GetProperty("ImportMapSourceID"))
				propertyInformations.Add(.GetProperty("ImportEntityID"))
			End With
			Return propertyInformations
		End Function

		Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			' Returns the same property list as PropertyInformation, since the reader constructor
			' reads columns with the same names as the properties.
			Return PropertyInformation
		End Function

#End Region
       End Class

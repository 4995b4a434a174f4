' Holds one corrective-action row of a checked-list instance as a serializable business object,
' along with a list and a keyed collection that load many such rows from one data reader. Each
' property setter writes its backing field and then clears the cached Items dictionary, so the
' next read of Items rebuilds it from the current field values. A row object can be built from
' scalar arguments, from an open IDataReader already positioned on a row, or from an IDictionary.
' Both containers loop over the reader, call the reader constructor with closeAfterRead set to
' False, and then close the reader themselves. CreateReader on either container turns the objects
' back into a reader, using the property list from ReaderPropertyInformation.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics.CodeAnalysis
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.Conversion
Imports RENVATEC.Utilities.Extension
Imports RENVATEC.Utilities.ObjectConversion
Imports System.Runtime.Serialization.Formatters.Binary
Imports Brinofen.Common

#Region " CheckedListInstanceCorrectiveAction "

''' <summary>
''' Overrides the Items property of MxBusinessObject. The ID also serves as the Key that
''' CheckedListInstanceCorrectiveActionCollection uses to index items.
''' </summary>
<Serializable()> Public Class CheckedListInstanceCorrectiveAction
	Inherits MxBusinessObject

#Region " Properties "

	''' <summary>
	''' CheckedListInstanceCorrectiveActionID
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _checkedListInstanceCorrectiveActionID As Integer
	Public Overridable Property CheckedListInstanceCorrectiveActionID() As Integer
		Get
			Return _checkedListInstanceCorrectiveActionID
		End Get
		Set(value As Integer)
			_checkedListInstanceCorrectiveActionID = value
			' Clearing the cache here keeps Items in step with the fields; without it, Items would
			' keep returning the values boxed when it was first built. Every setter below follows
			' the same pattern.
			_items = Nothing
		End Set
	End Property

	''' <summary>
	''' CheckedListInstanceID
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _checkedListInstanceID As Integer
	Public Overridable Property CheckedListInstanceID() As Integer
		Get
			Return _checkedListInstanceID
		End Get
		Set(value As Integer)
			_checkedListInstanceID = value
			_items = Nothing
		End Set
	End Property

	''' <summary>
	''' Title
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _title As String
	Public Overridable Property Title() As String
		Get
			Return _title
		End Get
		Set(value As String)
			_title = value
			_items = Nothing
		End Set
	End Property

	''' <summary>
	''' Question
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _question As String
	Public Overridable Property Question() As String
		Get
			Return _question
		End Get
		Set(value As String)
			_question = value
			_items = Nothing
		End Set
	End Property

	''' <summary>
	''' Help
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _help As String
	Public Overridable Property Help() As String
		Get
			Return _help
		End Get
		Set(value As String)
			_help = value
			_items = Nothing
		End Set
	End Property

	''' <summary>
	''' AnswerType
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _answerType As Short
	''' <summary>
	''' Stored as a Short. The reader and dictionary constructors pass Short.MinValue as the default
	''' argument, and Empty sets the same value explicitly.
	''' </summary>
	Public Overridable Property AnswerType() As Short
		Get
			Return _answerType
		End Get
		Set(value As Short)
			_answerType = value
			_items = Nothing
		End Set
	End Property

	''' <summary>
	''' AllowedValues
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _allowedValues As String
	Public Overridable Property AllowedValues() As String
		Get
			Return _allowedValues
		End Get
		Set(value As String)
			_allowedValues = value
			_items = Nothing
		End Set
	End Property

	''' <summary>
	''' IsOptional
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _isOptional As Byte
	''' <summary>
	''' Kept as a Byte rather than a Boolean, like CanAssignUser. Both constructors that load data,
	''' and Empty, use 0 as its default.
	''' </summary>
	Public Overridable Property IsOptional() As Byte
		Get
			Return _isOptional
		End Get
		Set(value As Byte)
			_isOptional = value
			_items = Nothing
		End Set
	End Property

	''' <summary>
	''' IsComplete
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _isComplete As Boolean
	Public Overridable Property IsComplete() As Boolean
		Get
			Return _isComplete
		End Get
		Set(value As Boolean)
			_isComplete = value
			_items = Nothing
		End Set
	End Property

	''' <summary>
	''' CompletionDate
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _completionDate As Date?
	''' <summary>
	''' Nullable. Every load path and Empty default it to Nothing rather than to a marker date.
	''' </summary>
	Public Overridable Property CompletionDate() As Date?
		Get
			Return _completionDate
		End Get
		Set(value As Date?)
			_completionDate = value
			_items = Nothing
		End Set
	End Property

	''' <summary>
	''' TextAnswer
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _textAnswer As String
	Public Overridable Property TextAnswer() As String
		Get
			Return _textAnswer
		End Get
		Set(value As String)
			_textAnswer = value
			_items = Nothing
		End Set
	End Property

	''' <summary>
	''' CanAssignUser
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _canAssignUser As Byte
	Public Overridable Property CanAssignUser() As Byte
		Get
			Return _canAssignUser
		End Get
		Set(value As Byte)
			_canAssignUser = value
			_items = Nothing
		End Set
	End Property

	''' <summary>
	''' AssignedTaskUserID
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _assignedTaskUserID As Long?
	''' <summary>
	''' Nullable Long. Every load path and Empty default it to Nothing.
	''' </summary>
	Public Overridable Property AssignedTaskUserID() As Long?
		Get
			Return _assignedTaskUserID
		End Get
		Set(value As Long?)
			_assignedTaskUserID = value
			_items = Nothing
		End Set
	End Property

#End Region

#Region " Constructors (Protected) "

	''' <summary>
	''' Leaves every field at its .NET default (0, Nothing or False). This differs from Empty, whose
	''' IDs and AnswerType hold MinValue markers, so a new instance does not match Empty's values.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Assigns the backing fields directly instead of going through the setters. The cache is not
	''' affected, because _items is still Nothing on a freshly created object.
	''' </summary>
	Public Sub New (checkedListInstanceCorrectiveActionID As Integer, checkedListInstanceID As Integer, title As String, question As String, help As String, answerType As Short, allowedValues As String, isOptional As Byte, isComplete As Boolean, completionDate As Date?, textAnswer As String, canAssignUser As Byte, assignedTaskUserID As Long?)
		_checkedListInstanceCorrectiveActionID = checkedListInstanceCorrectiveActionID
		_checkedListInstanceID = checkedListInstanceID
		_title = title
		_question = question
		_help = help
		_answerType = answerType
		_allowedValues = allowedValues
		_isOptional = isOptional
		_isComplete = isComplete
		_completionDate = completionDate
		_textAnswer = textAnswer
		_canAssignUser = canAssignUser
		_assignedTaskUserID = assignedTaskUserID
	End Sub

	''' <summary>
	''' Data Reader Constructor
	''' </summary>
	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		' Reads only the current row, so the caller must already have called Read. Columns are
		' looked up by name through MxDataUtility, with the third argument as the default. Strings
		' default to Nothing here but to String.Empty in the dictionary constructor, so
		' comparisons must allow for both.
		_checkedListInstanceCorrectiveActionID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CheckedListInstanceCorrectiveActionID", Integer.MinValue)
		_checkedListInstanceID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CheckedListInstanceID", Integer.MinValue)
		_title = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Title", Nothing)
		_question = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Question", Nothing)
		_help = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Help", Nothing)
		_answerType = MxDataUtility.TryGetValueFromReader(Of Short)(reader, "AnswerType", Short.MinValue)
		_allowedValues = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AllowedValues", Nothing)
		_isOptional = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "IsOptional", 0)
		_isComplete = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IsComplete", False)
		_completionDate = MxDataUtility.TryGetValueFromReader(Of Date?)(reader, "CompletionDate", Nothing)
		_textAnswer = MxDataUtility.TryGetValueFromReader(Of String)(reader, "TextAnswer", Nothing)
		_canAssignUser = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "CanAssignUser", 0)
		_assignedTaskUserID = MxDataUtility.TryGetValueFromReader(Of Long?)(reader, "AssignedTaskUserID", Nothing)
		' Closing by default suits a single-row read. The list and the collection pass False,
		' because closing here would leave the reader closed before their next Read call.
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Dictionary Constructor
	''' </summary>
	Public Sub New(dictionary As IDictionary)
		' Uses the same key names that Items produces, one per property, each with the same
		' numeric default as the reader constructor.
		_checkedListInstanceCorrectiveActionID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CheckedListInstanceCorrectiveActionID", Integer.MinValue)
		_checkedListInstanceID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CheckedListInstanceID", Integer.MinValue)
		_title = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
		_question = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Question", String.Empty)
		_help = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Help", String.Empty)
		_answerType = MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "AnswerType", Short.MinValue)
		_allowedValues = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AllowedValues", String.Empty)
		_isOptional = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "IsOptional", 0)
		_isComplete = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsComplete", False)
		_completionDate = MxDataUtility.TryGetValueFromDictionary(Of Date?)(dictionary, "CompletionDate", Nothing)
		_textAnswer = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TextAnswer", String.Empty)
		_canAssignUser = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "CanAssignUser", 0)
		_assignedTaskUserID = MxDataUtility.TryGetValueFromDictionary(Of Long?)(dictionary, "AssignedTaskUserID", Nothing)
	End Sub

#End Region

#Region " Lazy Load Objects and Collections as necessary "

#End Region

#Region " Items Dictionary "

	''' <summary>
	''' Lazily built map from name to value covering all thirteen fields. Nothing means the map is
	''' either stale or has not been built yet.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
	''' <summary>
	''' Excluded from XML serialization because it only mirrors the fields. Callers receive the
	''' cached dictionary itself, so any entries they change stay in place until the next setter
	''' call discards it.
	''' </summary>
	<XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)()
				_items.Add("CheckedListInstanceCorrectiveActionID", _checkedListInstanceCorrectiveActionID)
				_items.Add("CheckedListInstanceID", _checkedListInstanceID)
				_items.Add("Title", _title)
				_items.Add("Question", _question)
				_items.Add("Help", _help)
				_items.Add("AnswerType", _answerType)
				_items.Add("AllowedValues", _allowedValues)
				_items.Add("IsOptional", _isOptional)
				_items.Add("IsComplete", _isComplete)
				_items.Add("CompletionDate", _completionDate)
				_items.Add("TextAnswer", _textAnswer)
				_items.Add("CanAssignUser", _canAssignUser)
				_items.Add("AssignedTaskUserID", _assignedTaskUserID)
			End If
			Return _items
		End Get
	End Property
#End Region

#Region " Empty "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As CheckedListInstanceCorrectiveAction
	''' <summary>
	''' Shared instance built on first access and reused afterwards. Its values are assigned through
	''' the setters, so its _items starts as Nothing. Every caller gets this same instance, so a
	''' property change made through it is visible to all later callers.
	''' </summary>
	Public Shared ReadOnly Property [Empty]() As CheckedListInstanceCorrectiveAction
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New CheckedListInstanceCorrectiveAction
				With emptyInstance
					' Integer.MinValue marks a missing ID, matching the default that the reader
					' and dictionary constructors pass.
					.CheckedListInstanceCorrectiveActionID = Integer.MinValue
					.CheckedListInstanceID = Integer.MinValue
					.Title = String.Empty
					.Question = String.Empty
					.Help = String.Empty
					.AnswerType = Short.MinValue
					.AllowedValues = String.Empty
					.IsOptional = 0
					.IsComplete = False
					.CompletionDate = Nothing
					.TextAnswer = String.Empty
					.CanAssignUser = 0
					.AssignedTaskUserID = Nothing
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
#End Region

#Region " Property Information "

	''' <summary>
	''' Builds a new PropertyInfoCollection through reflection on every call, in declaration order.
	''' Shadows hides the base member with the same name rather than overriding it, so a call made
	''' through the base type reaches the base version.
	''' </summary>
	Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
		Dim propertyInfoList As New PropertyInfoCollection
		Dim t As Type = GetType(CheckedListInstanceCorrectiveAction)
		propertyInfoList.Add(t.GetProperty("CheckedListInstanceCorrectiveActionID"))
		propertyInfoList.Add(t.GetProperty("CheckedListInstanceID"))
		propertyInfoList.Add(t.GetProperty("Title"))
		propertyInfoList.Add(t.GetProperty("Question"))
		propertyInfoList.Add(t.GetProperty("Help"))
		propertyInfoList.Add(t.GetProperty("AnswerType"))
		propertyInfoList.Add(t.GetProperty("AllowedValues"))
		propertyInfoList.Add(t.GetProperty("IsOptional"))
		propertyInfoList.Add(t.GetProperty("IsComplete"))
		propertyInfoList.Add(t.GetProperty("CompletionDate"))
		propertyInfoList.Add(t.GetProperty("TextAnswer"))
		propertyInfoList.Add(t.GetProperty("CanAssignUser"))
		propertyInfoList.Add(t.GetProperty("AssignedTaskUserID"))
		Return propertyInfoList
	End Function

	''' <summary>
	''' The column set for the reader is the full property list. CreateReader on both containers
	''' passes this along.
	''' </summary>
	Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function

#End Region

#Region " Methods "

#End Region

#Region " Custom Properties "

	''' <summary>
	''' Read-only alias of the ID, read by the collection's GetKeyForItem. KeyedCollection records
	''' the key when an item is added, so changing the ID afterwards leaves lookups under the old
	''' value.
	''' </summary>
	Public ReadOnly Property Key() As Integer
		Get
			Return CheckedListInstanceCorrectiveActionID
		End Get
	End Property

#End Region

End Class

#End Region

#Region " CheckedListInstanceCorrectiveActionList "

''' <summary>
''' Plain ordered list with no uniqueness rule, so duplicate IDs are kept, unlike in the keyed
''' collection below.
''' </summary>
<Serializable()> _
Public Class CheckedListInstanceCorrectiveActionList
	Inherits List(Of CheckedListInstanceCorrectiveAction)

#Region " Constructors "

	 Public Sub New()
       End Sub

       ''' <summary>
       ''' Creates one object per row until Read returns False. The Finally block runs both on
       ''' success and when a constructor throws, and it closes the reader only if closeAfterRead is
       ''' True and the reader is still open.
       ''' </summary>
       Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
           Try
               While reader.Read()
                   Add(New CheckedListInstanceCorrectiveAction(reader, False))
               End While
           Finally
               If not reader.IsClosed Then
                   If closeAfterRead Then reader.Close()
               End If
           End Try
       End Sub

#End Region

#Region " Methods "

	''' <summary>
	''' Copies the items through ToArray into a new List(Of MxBusinessObject). Adding to or removing
	''' from the result does not change this list, although both lists share the same objects.
	''' </summary>
	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(ToArray())
	End Function

	''' <summary>
	''' Wraps this list in an MxBusinessObjectDataReader, together with the properties returned by
	''' ReaderPropertyInformation.
	''' </summary>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of CheckedListInstanceCorrectiveAction)
		Return New MxBusinessObjectDataReader(Of CheckedListInstanceCorrectiveAction)(Me, CheckedListInstanceCorrectiveAction.ReaderPropertyInformation())
	End Function

#End Region

End Class

#End Region

#Region " CheckedListInstanceCorrectiveActionCollection "

''' <summary>
''' Keyed by CheckedListInstanceCorrectiveActionID through Key. Add throws ArgumentException when an
''' item with an existing key is added, so a duplicate row in the reader ends the constructor,
''' although the Finally block still runs.
''' </summary>
<Serializable()> _
Public Class CheckedListInstanceCorrectiveActionCollection
	Inherits KeyedCollection(Of Integer, CheckedListInstanceCorrectiveAction)

#Region " Constructors "

	Public Sub New()
       End Sub

       Protected Overrides Function GetKeyForItem(item As CheckedListInstanceCorrectiveAction) As Integer
		Return item.Key
	End Function

       Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		Try
			While reader.Read()
	               Add(New CheckedListInstanceCorrectiveAction(reader, False))
			End While
		Finally
			If Not reader.IsClosed Then
				If closeAfterRead Then reader.Close()
			End If
		End Try
	End Sub

#End Region

#Region " Methods "


	Public Function CreateReader() As MxBusinessObjectDataReader(Of CheckedListInstanceCorrectiveAction)
		Return New MxBusinessObjectDataReader(Of CheckedListInstanceCorrectiveAction)(Me, CheckedListInstanceCorrectiveAction.ReaderPropertyInformation())
	End Function

	''' <summary>
	''' Unlike Add, skips any item whose key is already present, so the first occurrence wins. For
	''' example, with keys 1 and 2 stored, adding a range with keys 2, 3 and 3 appends only one
	''' item, with key 3.
	''' </summary>
	Public Sub AddRange(rangeToAdd As IList(Of CheckedListInstanceCorrectiveAction))
		For Each item As CheckedListInstanceCorrectiveAction In rangeToAdd
			If Not Contains(item.Key) Then
				Add(item)
			End If
		Next
	End Sub

	''' <summary>
	''' Sets value through ByRef instead of returning a result. A missing key yields defaultValue,
	''' which is Nothing when omitted. For example, with keys 5 and 7 stored, requesting key 9 sets
	''' value to Nothing.
	''' </summary>
	Public Sub TryGetValue(key As Integer, ByRef value As CheckedListInstanceCorrectiveAction, Optional defaultValue As CheckedListInstanceCorrectiveAction = Nothing)
		If Contains(key) Then
			value = Item(key)
		Else
			value = defaultValue
		End If
	End Sub

#End Region

End Class

#End Region

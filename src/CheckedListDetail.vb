' Holds one checklist detail record as a serializable business object derived from
' MxBusinessObject: its question text, answer type, score and acceptability limits, weight and
' flags. An instance can be filled from explicit values, from a data reader row, from a dictionary
' keyed by column name, or by copying another instance. Every property setter discards the cached
' Items dictionary, so the next Items read rebuilds it from the current field values. A shared
' Empty instance supplies MinValue and empty-string defaults, and PropertyInformation lists the
' properties by reflection in the same order Items uses.
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports RENVATEC.Utilities.MxDataUtility

<Serializable()> Public Class CheckedListDetail
    Inherits MxBusinessObject

#Region " Enums "
	''' <summary>
	''' AnswerType stores these values as a Short rather than as this enum. Text is set to 1 and
	''' each later member takes the next value, so Number is 2, YesNo is 3 and BarcodeScan is 11.
	''' Inserting or reordering members shifts every value after the change, and 0 matches no
	''' member. Each member carries a readable EnumDescription string.
	''' </summary>
	Public Enum AnswerMode As Short
		<EnumDescription("Text")> Text = 1
		<EnumDescription("Number")> Number
		<EnumDescription("Yes / No")> YesNo
		<EnumDescription("$ Amount")> DollarAmount
		<EnumDescription("Single Choice")> SingleChoice
		<EnumDescription("Multiple Selection")> MultipleSelection
		<EnumDescription("Temperature")> Temperature
		<EnumDescription("Percent")> Percent
		<EnumDescription("Date")> [Date]
		<EnumDescription("Date & Time")> DateTime
		<EnumDescription("Barcode Scan")> BarcodeScan
	End Enum
#End Region

#Region " Properties "
    ''' <summary>
    ''' The backing fields are hidden from the debugger so that only the properties appear in watch
    ''' windows. Each property below reads and writes one of these fields.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _checkedListDetailID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _checkedListID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _checkedListDetailCategoryID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _checkedListDetailSubCategoryID As Short
    ''' <summary>
    ''' This field is nullable, so a detail may have no corrective action. In that case Items stores
    ''' Nothing for it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _checkedListCorrectiveActionID As Integer?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _title As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _question As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _help As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As Short
    ''' <summary>
    ''' Holds an AnswerMode value as a raw Short. Short.MinValue is the fallback used by Empty and
    ''' by the reader and dictionary constructors, and it is not an AnswerMode member.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _answerType As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _allowedValues As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minScore As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _maxScore As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minAcceptable As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _maxAcceptable As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weight As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _standard As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _comment As String
    ''' <summary>
    ''' These flags are Bytes rather than Booleans, and every default shown for both of them is 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isOptional As Byte = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _canAssignUser As Byte

    ''' <summary>
    ''' Each setter stores the value and then clears _items. Items caches a dictionary of boxed
    ''' field values, and without the reset that dictionary would keep reporting the old value. A
    ''' new property needs the same reset, plus matching entries in Items, PropertyInformation,
    ''' Empty and the constructors.
    ''' </summary>
    Public Overridable Property CheckedListDetailID() As Integer
        Get
            Return _checkedListDetailID
        End Get
        Set(ByVal value As Integer)
            _checkedListDetailID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CheckedListID() As Integer
        Get
            Return _checkedListID
        End Get
        Set(ByVal value As Integer)
            _checkedListID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CheckedListDetailCategoryID() As Short
        Get
            Return _checkedListDetailCategoryID
        End Get
        Set(ByVal value As Short)
            _checkedListDetailCategoryID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CheckedListDetailSubCategoryID() As Short
        Get
            Return _checkedListDetailSubCategoryID
        End Get
        Set(ByVal value As Short)
            _checkedListDetailSubCategoryID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CheckedListCorrectiveActionID() As Integer?
        Get
            Return _checkedListCorrectiveActionID
        End Get
        Set(ByVal value As Integer?)
            _checkedListCorrectiveActionID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Question() As String
        Get
            Return _question
        End Get
        Set(ByVal value As String)
            _question = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Help() As String
        Get
            Return _help
        End Get
        Set(ByVal value As String)
            _help = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SortOrder() As Short
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Short)
            _sortOrder = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property AnswerType() As Short
        Get
            Return _answerType
        End Get
        Set(ByVal value As Short)
            _answerType = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property AllowedValues() As String
        Get
            Return _allowedValues
        End Get
        Set(ByVal value As String)
            _allowedValues = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property MinScore() As Double
        Get
            Return _minScore
        End Get
        Set(ByVal value As Double)
            _minScore = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property MaxScore() As Double
        Get
            Return _maxScore
        End Get
        Set(ByVal value As Double)
            _maxScore = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property MinAcceptable() As Double
        Get
            Return _minAcceptable
        End Get
        Set(ByVal value As Double)
            _minAcceptable = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property MaxAcceptable() As Double
        Get
            Return _maxAcceptable
        End Get
        Set(ByVal value As Double)
            _maxAcceptable = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Weight() As Double
        Get
            Return _weight
        End Get
        Set(ByVal value As Double)
            _weight = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property [Standard]() As String
        Get
            Return _standard
        End Get
        Set(ByVal value As String)
            _standard = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Comment() As String
        Get
            Return _comment
        End Get
        Set(ByVal value As String)
            _comment = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property IsOptional() As Byte
        Get
            Return _isOptional
        End Get
        Set(ByVal value As Byte)
            _isOptional = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CanAssignUser() As Byte
        Get
            Return _canAssignUser
        End Get
        Set(ByVal value As Byte)
            _canAssignUser = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Leaves every field at its type default (0 or Nothing), which differs from the MinValue
    ''' defaults in Empty. XmlSerializer needs a public parameterless constructor like this one to
    ''' recreate instances.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly rather than through the setters. No cache needs clearing, because
    ''' _items is still Nothing on a new instance. The arguments follow the field order, and
    ''' answerType is the Short form of an AnswerMode.
    ''' </summary>
    Public Sub New(ByVal checkedListDetailID As Integer, ByVal checkedListID As Integer, ByVal checkedListDetailCategoryID As Short, ByVal checkedListDetailSubCategoryID As Short, ByVal checkedListCorrectiveActionID As Integer?, ByVal title As String, ByVal question As String, ByVal help As String, ByVal sortOrder As Short, ByVal answerType As Short, ByVal allowedValues As String, ByVal minScore As Double, ByVal maxScore As Double, ByVal minAcceptable As Double, ByVal maxAcceptable As Double, ByVal weight As Double, ByVal standard As String, ByVal comment As String, ByVal isOptional As Byte, ByVal canAssignUser As Byte)
        _checkedListDetailID = checkedListDetailID
        _checkedListID = checkedListID
        _checkedListDetailCategoryID = checkedListDetailCategoryID
        _checkedListDetailSubCategoryID = checkedListDetailSubCategoryID
        _checkedListCorrectiveActionID = checkedListCorrectiveActionID
        _title = title
        _question = question
        _help = help
        _sortOrder = sortOrder
        _answerType = answerType
        _allowedValues = allowedValues
        _minScore = minScore
        _maxScore = maxScore
        _minAcceptable = minAcceptable
        _maxAcceptable = maxAcceptable
        _weight = weight
        _standard = standard
        _comment = comment
        _isOptional = isOptional
        _canAssignUser = canAssignUser
    End Sub

    ''' <summary>
    ''' Reads each column by name through TryGetValueFromReader, passing a fallback value for each
    ''' one. The fallback is MinValue for numeric fields, Nothing for strings and the nullable ID,
    ''' and 0 for the flags. With closeAfterRead left True, the reader is closed once the fields are
    ''' copied, so callers that go on to read more rows from the same reader must pass False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _checkedListDetailID = TryGetValueFromReader(reader, "CheckedListDetailID", Integer.MinValue)
        _checkedListID = TryGetValueFromReader(reader, "CheckedListID", Integer.MinValue)
        _checkedListDetailCategoryID = TryGetValueFromReader(reader, "CheckedListDetailCategoryID", Short.MinValue)
        _checkedListDetailSubCategoryID = TryGetValueFromReader(reader, "CheckedListDetailSubCategoryID", Short.MinValue)
        ' The type argument is written out for the nullable and string fields because a fallback
        ' of Nothing carries no type to infer from.
        _checkedListCorrectiveActionID = TryGetValueFromReader(Of Integer?)(reader, "CheckedListCorrectiveActionID", Nothing)
        _title = TryGetValueFromReader(Of String)(reader, "Title", Nothing)
        _question = TryGetValueFromReader(Of String)(reader, "Question", Nothing)
        _help = TryGetValueFromReader(Of String)(reader, "Help", Nothing)
        _sortOrder = TryGetValueFromReader(reader, "SortOrder", Short.MinValue)
        _answerType = TryGetValueFromReader(reader, "AnswerType", Short.MinValue)
        _allowedValues = TryGetValueFromReader(Of String)(reader, "AllowedValues", Nothing)
        _minScore = TryGetValueFromReader(reader, "MinScore", Double.MinValue)
        _maxScore = TryGetValueFromReader(reader, "MaxScore", Double.MinValue)
        _minAcceptable = TryGetValueFromReader(reader, "MinAcceptable", Double.MinValue)
        _maxAcceptable = TryGetValueFromReader(reader, "MaxAcceptable", Double.MinValue)
        _weight = TryGetValueFromReader(reader, "Weight", Double.MinValue)
        _standard = TryGetValueFromReader(Of String)(reader, "Standard", Nothing)
        _comment = TryGetValueFromReader(Of String)(reader, "Comment", Nothing)
        ' CByte(0) makes the fallback a Byte, so the inferred type matches the field.
        _isOptional = TryGetValueFromReader(reader, "IsOptional", CByte(0))
        _canAssignUser = TryGetValueFromReader(reader, "CanAssignUser", CByte(0))
        ' The reader is closed only after all twenty fields are taken, because an IDataReader
        ' cannot supply values once it is closed.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same column names and numeric fallbacks as the reader constructor. String fields
    ''' fall back to String.Empty instead of Nothing, matching Empty, while the nullable corrective
    ''' action ID still uses Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _checkedListDetailID = TryGetValueFromDictionary(dictionary, "CheckedListDetailID", Integer.MinValue)
        _checkedListID = TryGetValueFromDictionary(dictionary, "CheckedListID", Integer.MinValue)
        _checkedListDetailCategoryID = TryGetValueFromDictionary(dictionary, "CheckedListDetailCategoryID", Short.MinValue)
        _checkedListDetailSubCategoryID = TryGetValueFromDictionary(dictionary, "CheckedListDetailSubCategoryID", Short.MinValue)
        _checkedListCorrectiveActionID = TryGetValueFromDictionary(Of Integer?)(dictionary, "CheckedListCorrectiveActionID", Nothing)
        _title = TryGetValueFromDictionary(dictionary, "Title", String.Empty)
        _question = TryGetValueFromDictionary(dictionary, "Question", String.Empty)
        _help = TryGetValueFromDictionary(dictionary, "Help", String.Empty)
        _sortOrder = TryGetValueFromDictionary(dictionary, "SortOrder", Short.MinValue)
        _answerType = TryGetValueFromDictionary(dictionary, "AnswerType", Short.MinValue)
        _allowedValues = TryGetValueFromDictionary(dictionary, "AllowedValues", String.Empty)
        _minScore = TryGetValueFromDictionary(dictionary, "MinScore", Double.MinValue)
        _maxScore = TryGetValueFromDictionary(dictionary, "MaxScore", Double.MinValue)
        _minAcceptable = TryGetValueFromDictionary(dictionary, "MinAcceptable", Double.MinValue)
        _maxAcceptable = TryGetValueFromDictionary(dictionary, "MaxAcceptable", Double.MinValue)
        _weight = TryGetValueFromDictionary(dictionary, "Weight", Double.MinValue)
        _standard = TryGetValueFromDictionary(dictionary, "Standard", String.Empty)
        _comment = TryGetValueFromDictionary(dictionary, "Comment", String.Empty)
        _isOptional = TryGetValueFromDictionary(dictionary, "IsOptional", CByte(0))
        _canAssignUser = TryGetValueFromDictionary(dictionary, "CanAssignUser", CByte(0))
    End Sub

	''' <summary>
	''' Copies through the Overridable properties rather than the fields, so setter overrides in a
	''' derived class run here and each assignment clears _items again. Strings are shared by
	''' reference, and .NET strings are immutable. If source is Nothing, the first read throws a
	''' NullReferenceException.
	''' </summary>
	Public Sub New(ByVal source As CheckedListDetail)
		CheckedListDetailID = source.CheckedListDetailID
		CheckedListID = source.CheckedListID
		CheckedListDetailCategoryID = source.CheckedListDetailCategoryID
		CheckedListDetailSubCategoryID = source.CheckedListDetailSubCategoryID
		CheckedListCorrectiveActionID = source.CheckedListCorrectiveActionID
		Title = source.Title
		Question = source.Question
		Help = source.Help
		SortOrder = source.SortOrder
		AnswerType = source.AnswerType
		AllowedValues = source.AllowedValues
		MinScore = source.MinScore
		MaxScore = source.MaxScore
		MinAcceptable = source.MinAcceptable
		MaxAcceptable = source.MaxAcceptable
		Weight = source.Weight
		[Standard] = source.[Standard]
		Comment = source.Comment
		IsOptional = source.IsOptional
		CanAssignUser = source.CanAssignUser
	End Sub
#End Region

#Region " Enumeration "
    ''' <summary>
    ''' Holds a lazily built snapshot of all field values, keyed by property name. Nothing means it
    ''' must be rebuilt on the next Items read. The field has no NonSerialized attribute, so under
    ''' runtime serialization it travels along with the object.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps this property out of XML serialization, which matters because XmlSerializer
    ''' cannot handle a Dictionary. The caller receives the cached dictionary itself rather than a
    ''' copy, so changes made to it stay visible until the next property setter discards it.
    ''' </summary>
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilds only when construction or a setter has left the cache empty. The keys match
            ' the column names used by the reader and dictionary constructors and are added in
            ' field order.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("CheckedListDetailID", _checkedListDetailID)
                _items.Add("CheckedListID", _checkedListID)
                _items.Add("CheckedListDetailCategoryID", _checkedListDetailCategoryID)
                _items.Add("CheckedListDetailSubCategoryID", _checkedListDetailSubCategoryID)
                ' A Nullable without a value boxes to Nothing, so this entry holds Nothing when no
                ' corrective action is set and a boxed Integer otherwise.
                _items.Add("CheckedListCorrectiveActionID", _checkedListCorrectiveActionID)
                _items.Add("Title", _title)
                _items.Add("Question", _question)
                _items.Add("Help", _help)
                _items.Add("SortOrder", _sortOrder)
                _items.Add("AnswerType", _answerType)
                _items.Add("AllowedValues", _allowedValues)
                _items.Add("MinScore", _minScore)
                _items.Add("MaxScore", _maxScore)
                _items.Add("MinAcceptable", _minAcceptable)
                _items.Add("MaxAcceptable", _maxAcceptable)
                _items.Add("Weight", _weight)
                _items.Add("Standard", _standard)
                _items.Add("Comment", _comment)
                _items.Add("IsOptional", _isOptional)
                _items.Add("CanAssignUser", _canAssignUser)
            End If

            Return _items
        End Get
    End Property

#End Region

#Region " Factory "
    ''' <summary>
    ''' One shared instance serves the whole application domain and is created on first access.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As CheckedListDetail
    ''' <summary>
    ''' Returns the same object on every call after the first, so any property assigned on it is
    ''' seen by all later callers of Empty. Its values mirror the dictionary constructor's
    ''' fallbacks: MinValue for numbers, String.Empty for text, Nothing for the corrective action ID
    ''' and 0 for the flags.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As CheckedListDetail
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New CheckedListDetail

                ' Assigns through the setters, each of which clears _items, so the first Items
                ' read on Empty builds its dictionary from these values.
                With emptyInstance
                    .CheckedListDetailID = Integer.MinValue
                    .CheckedListID = Integer.MinValue
                    .CheckedListDetailCategoryID = Short.MinValue
                    .CheckedListDetailSubCategoryID = Short.MinValue
                    .CheckedListCorrectiveActionID = Nothing
                    .Title = String.Empty
                    .Question = String.Empty
                    .Help = String.Empty
                    .SortOrder = Short.MinValue
                    .AnswerType = Short.MinValue
                    .AllowedValues = String.Empty
                    .MinScore = Double.MinValue
                    .MaxScore = Double.MinValue
                    .MinAcceptable = Double.MinValue
                    .MaxAcceptable = Double.MinValue
                    .Weight = Double.MinValue
                    .Standard = String.Empty
                    .Comment = String.Empty
                    .IsOptional = CByte(0)
                    .CanAssignUser = CByte(0)
                End With
                ' _empty is assigned only after every property is set, so later reads of the
                ' shared field see the finished instance.
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
#End Region

#Region " PropertyInfoCollection "
    ''' <summary>
    ''' Builds a fresh collection by reflection on each call, listing the properties in the same
    ''' order as Items. Type.GetProperty returns Nothing for a name it cannot find. Renaming a
    ''' property without updating its string here therefore adds Nothing to the collection instead
    ''' of failing.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pics As New PropertyInfoCollection()
        With GetType(CheckedListDetail)
            pics.Add(.GetProperty("CheckedListDetailID"))
            pics.Add(.GetProperty("CheckedListID"))
            pics.Add(.GetProperty("CheckedListDetailCategoryID"))
            pics.Add(.GetProperty("CheckedListDetailSubCategoryID"))
            pics.Add(.GetProperty("CheckedListCorrectiveActionID"))
            pics.Add(.GetProperty("Title"))
            pics.Add(.GetProperty("Question"))
            pics.Add(.GetProperty("Help"))
            pics.Add(.GetProperty("SortOrder"))
            pics.Add(.GetProperty("AnswerType"))
            pics.Add(.GetProperty("AllowedValues"))
            pics.Add(.GetProperty("MinScore"))
            pics.Add(.GetProperty("MaxScore"))
            pics.Add(.GetProperty("MinAcceptable"))
            pics.Add(.GetProperty("MaxAcceptable"))
            pics.Add(.GetProperty("Weight"))
            ' The brackets in the property declaration only escape the identifier, and reflection
            ' finds the property under the plain name Standard.
            pics.Add(.GetProperty("Standard"))
            pics.Add(.GetProperty("Comment"))
            pics.Add(.GetProperty("IsOptional"))
            pics.Add(.GetProperty("CanAssignUser"))
        End With
        Return pics
    End Function

    ''' <summary>
    ''' Returns exactly the list that PropertyInformation builds, so for this class the reader
    ''' property list and the general property list are identical.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region
End Class

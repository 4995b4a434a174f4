' Represents one checklist item as filled in: its question text, score and acceptance bounds,
' weight, the answer given, completion, postponement and user assignment. An instance is built
' from the current row of a data reader, from a dictionary, from another instance, or from an
' explicit argument list. Every property setter clears a cached name-to-value dictionary, and
' Items rebuilds that dictionary from the backing fields on its next read. Answer turns the stored
' text or numeric answer into display text, and AnswerType, cast to the AnswerMode enumeration,
' picks the format. A shared Empty instance holds sentinel values, and PropertyInformation lists
' the public properties by reflection.
Imports System.Collections.Generic
Imports RENVATEC.Utilities.MxDataUtility

''' <summary>
''' Serializable entity with one private field per property. It overrides Items from its base class,
''' and the properties are Overridable so derived types can intercept reads and writes.
''' </summary>
<Serializable()> Public Class CheckedListInstanceDetail
    Inherits MxBusinessObject

    ''' <summary>
    ''' Backing fields are hidden from the debugger so that the properties show instead. Numeric
    ''' fields use MinValue as the "no value" sentinel in the reader, dictionary and Empty paths,
    ''' while the Nullable fields use Nothing for that purpose.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _checkedListInstanceDetailID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _checkedListInstanceID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _checkedListDetailCategoryID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _checkedListDetailSubCategoryID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _title As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _question As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _help As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As Short
    ''' <summary>
    ''' Kept as a raw Short rather than the enumeration. AnswerMode reinterprets it, and Answer
    ''' throws for any number that matches none of the modes it handles.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _answerType As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _allowedValues As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minScore As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _maxScore As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minAcceptable As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _maxAcceptable As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weight As Double
    ''' <summary>
    ''' Byte flag rather than Boolean. The reader, dictionary and Empty paths all default it to 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isOptional As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isComplete As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _completionDate As Nullable(Of DateTime)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _postponedDate As Nullable(Of DateTime)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _textAnswer As String
    ''' <summary>
    ''' Nothing here means no numeric answer. Answer still formats it, producing empty or partial
    ''' text rather than failing.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _numericAnswer As Nullable(Of Double)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _standard As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _comment As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _checkedListInstanceCorrectiveActionID As Nullable(Of Integer)
    ''' <summary>
    ''' Byte flag like _isOptional, defaulting to 0 in the reader, dictionary and Empty paths.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _canAssignUser As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _assignedTaskUserID As Nullable(Of Int64)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _completedByUserID As Nullable(Of Int64)

    ''' <summary>
    ''' Lazily built snapshot of every field keyed by column name. Nothing means stale, and each
    ''' setter sets it back to Nothing so Items never returns outdated values.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Reinterprets the stored AnswerType number as the enumeration without any range check, so an
    ''' out-of-range number passes through and is only caught by the Case Else in Answer.
    ''' </summary>
    Public ReadOnly Property AnswerMode() As CheckedListDetail.AnswerMode
        Get
            Return DirectCast(Me.AnswerType, CheckedListDetail.AnswerMode)
        End Get
    End Property
    ''' <summary>
    ''' Read-only display text for the answer. It reads TextAnswer or NumericAnswer depending on the
    ''' mode and never writes state, so it is recomputed on every call.
    ''' </summary>
    Public ReadOnly Property Answer() As String
        Get
            Dim result As String
            Select Case Me.AnswerMode
                ' Text-based modes return TextAnswer unchanged, including Nothing when no answer
                ' was stored.
                Case CheckedListDetail.AnswerMode.Text, CheckedListDetail.AnswerMode.SingleChoice
                    result = Me.TextAnswer
                Case CheckedListDetail.AnswerMode.Number
                    ' Nullable ToString gives an empty string when there is no value; 3.5 becomes
                    ' "3.5" in the current culture.
                    result = Me.NumericAnswer.ToString()
                Case CheckedListDetail.AnswerMode.Temperature
                    ' Appends a degree sign after a space: 21.5 becomes "21.5 °", and a missing
                    ' value yields just " °".
                    result = String.Format("{0} °", Me.NumericAnswer)
                Case CheckedListDetail.AnswerMode.DollarAmount
                    ' The C format uses the current culture's currency symbol and decimals, for
                    ' example 12.5 becomes "$12.50" under a US culture. A missing value formats as
                    ' an empty string.
                    result = String.Format("{0:C}", Me.NumericAnswer)
                Case CheckedListDetail.AnswerMode.Percent
                    ' Appends " %" to the raw number without scaling, so 85 becomes "85 %". Unlike
                    ' the P format specifier, it does not multiply by 100.
                    result = String.Format("{0} %", Me.NumericAnswer)
                Case CheckedListDetail.AnswerMode.YesNo
                    ' Only a value equal to exactly 1 gives "Yes". Zero, 2, or a missing value all
                    ' give "No", because comparing Nothing yields Nothing, which If treats as
                    ' False.
                    result = If(Me.NumericAnswer = 1, "Yes", "No")
                ' Selections and date answers are kept as text and returned as stored, without
                ' parsing or reformatting.
                Case CheckedListDetail.AnswerMode.MultipleSelection, CheckedListDetail.AnswerMode.[Date], CheckedListDetail.AnswerMode.DateTime
                    result = Me.TextAnswer
                Case CheckedListDetail.AnswerMode.BarcodeScan
                    result = Me.TextAnswer
                Case Else
                    ' Any AnswerType matching none of the cases above lands here, including the
                    ' Short.MinValue fallback used when the column or key was absent, so callers
                    ' must expect this exception.
                    Throw New NotImplementedException(String.Format("Cannot get answer for type {0}", AnswerType))
            End Select
            Return result

        End Get
    End Property

    ''' <summary>
    ''' Every setter follows the same pattern: store the value, then drop the Items cache so that
    ''' the next Items read reflects the change.
    ''' </summary>
    Public Overridable Property CheckedListInstanceDetailID() As Integer
        Get
            Return _checkedListInstanceDetailID
        End Get
        Set(ByVal value As Integer)
            _checkedListInstanceDetailID = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property CheckedListInstanceID() As Integer
        Get
            Return _checkedListInstanceID
        End Get
        Set(ByVal value As Integer)
            _checkedListInstanceID = value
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
    ''' <summary>
    ''' Changing this switches which of TextAnswer or NumericAnswer the Answer property reads and
    ''' how it formats the result.
    ''' </summary>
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
    Public Overridable Property IsOptional() As Byte
        Get
            Return _isOptional
        End Get
        Set(ByVal value As Byte)
            _isOptional = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property IsComplete() As Boolean
        Get
            Return _isComplete
        End Get
        Set(ByVal value As Boolean)
            _isComplete = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property CompletionDate() As Nullable(Of DateTime)
        Get
            Return _completionDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _completionDate = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property PostponedDate() As Nullable(Of DateTime)
        Get
            Return _postponedDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _postponedDate = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Read by Answer only in the text-based modes; the numeric modes ignore it.
    ''' </summary>
    Public Overridable Property TextAnswer() As String
        Get
            Return _textAnswer
        End Get
        Set(ByVal value As String)
            _textAnswer = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Read by Answer only in the numeric modes, including YesNo, where exactly 1 means yes.
    ''' </summary>
    Public Overridable Property NumericAnswer() As Nullable(Of Double)
        Get
            Return _numericAnswer
        End Get
        Set(ByVal value As Nullable(Of Double))
            _numericAnswer = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property Standard() As String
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
    Public Overridable Property CheckedListInstanceCorrectiveActionID() As Nullable(Of Integer)
        Get
            Return _checkedListInstanceCorrectiveActionID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _checkedListInstanceCorrectiveActionID = value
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
    Public Overridable Property AssignedTaskUserID() As Nullable(Of Int64)
        Get
            Return _assignedTaskUserID
        End Get
        Set(ByVal value As Nullable(Of Int64))
            _assignedTaskUserID = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property CompletedByUserID() As Nullable(Of Int64)
        Get
            Return _completedByUserID
        End Get
        Set(ByVal value As Nullable(Of Int64))
            _completedByUserID = value
            _items = Nothing
        End Set
    End Property


    ''' <summary>
    ''' Leaves every field at its .NET default (0, Nothing, False), which differs from the MinValue
    ''' sentinels that Empty uses.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Assigns the fields directly rather than through the setters. That skips clearing the cache,
    ''' but the cache is already Nothing in a new instance, so the first Items read still builds it.
    ''' </summary>
    Public Sub New(ByVal checkedListInstanceDetailID As Integer, ByVal checkedListInstanceID As Integer, ByVal checkedListDetailCategoryID As Short, ByVal checkedListDetailSubCategoryID As Short, ByVal title As String, ByVal question As String, ByVal help As String, ByVal sortOrder As Short, ByVal answerType As Short, ByVal allowedValues As String, ByVal minScore As Double, ByVal maxScore As Double, ByVal minAcceptable As Double, ByVal maxAcceptable As Double, ByVal weight As Double, ByVal isOptional As Byte, ByVal isComplete As Boolean, ByVal completionDate As Nullable(Of DateTime), ByVal postponedDate As Nullable(Of DateTime), ByVal textAnswer As String, ByVal numericAnswer As Nullable(Of Double), ByVal standard As String, ByVal comment As String, ByVal checkedListInstanceCorrectiveActionID As Nullable(Of Integer), ByVal canAssignUser As Byte, ByVal assignedTaskUserID As Nullable(Of Int64), ByVal completedByUserID As Nullable(Of Int64))
        Me._checkedListInstanceDetailID = checkedListInstanceDetailID
        Me._checkedListInstanceID = checkedListInstanceID
        Me._checkedListDetailCategoryID = checkedListDetailCategoryID
        Me._checkedListDetailSubCategoryID = checkedListDetailSubCategoryID
        Me._title = title
        Me._question = question
        Me._help = help
        Me._sortOrder = sortOrder
        Me._answerType = answerType
        Me._allowedValues = allowedValues
        Me._minScore = minScore
        Me._maxScore = maxScore
        Me._minAcceptable = minAcceptable
        Me._maxAcceptable = maxAcceptable
        Me._weight = weight
        Me._isOptional = isOptional
        Me._isComplete = isComplete
        Me._completionDate = completionDate
        Me._postponedDate = postponedDate
        Me._textAnswer = textAnswer
        Me._numericAnswer = numericAnswer
        Me._standard = standard
        Me._comment = comment
        Me._checkedListInstanceCorrectiveActionID = checkedListInstanceCorrectiveActionID
        Me._canAssignUser = canAssignUser
        Me._assignedTaskUserID = assignedTaskUserID
        Me._completedByUserID = completedByUserID
    End Sub
    ''' <summary>
    ''' Reads the reader's current row without calling Read, so the caller must already have
    ''' positioned it. The third argument of each helper call is the fallback for that column:
    ''' MinValue for IDs, sort order, answer type and bounds; Nothing for strings, dates and
    ''' nullable fields; 0 for byte flags.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _checkedListInstanceDetailID = TryGetValueFromReader(reader, "CheckedListInstanceDetailID", Integer.MinValue)
        _checkedListInstanceID = TryGetValueFromReader(reader, "CheckedListInstanceID", Integer.MinValue)
        _checkedListDetailCategoryID = TryGetValueFromReader(reader, "CheckedListDetailCategoryID", Short.MinValue)
        _checkedListDetailSubCategoryID = TryGetValueFromReader(reader, "CheckedListDetailSubCategoryID", Short.MinValue)
        _title = TryGetValueFromReader(reader, "Title", CType(Nothing, String))
        _question = TryGetValueFromReader(reader, "Question", CType(Nothing, String))
        _help = TryGetValueFromReader(reader, "Help", CType(Nothing, String))
        _sortOrder = TryGetValueFromReader(reader, "SortOrder", Short.MinValue)
        _answerType = TryGetValueFromReader(reader, "AnswerType", Short.MinValue)
        _allowedValues = TryGetValueFromReader(reader, "AllowedValues", CType(Nothing, String))
        _minScore = TryGetValueFromReader(reader, "MinScore", Double.MinValue)
        _maxScore = TryGetValueFromReader(reader, "MaxScore", Double.MinValue)
        _minAcceptable = TryGetValueFromReader(reader, "MinAcceptable", Double.MinValue)
        _maxAcceptable = TryGetValueFromReader(reader, "MaxAcceptable", Double.MinValue)
        _weight = TryGetValueFromReader(reader, "Weight", Double.MinValue)
        _isOptional = TryGetValueFromReader(reader, "IsOptional", CByte(0))
        ' CType(Nothing, Boolean) is False, so the fallback here is False, not a missing value.
        _isComplete = TryGetValueFromReader(reader, "IsComplete", CType(Nothing, Boolean))
        _completionDate = TryGetValueFromReader(reader, "CompletionDate", CType(Nothing, Nullable(Of DateTime)))
        _postponedDate = TryGetValueFromReader(reader, "PostponedDate", CType(Nothing, Nullable(Of DateTime)))
        _textAnswer = TryGetValueFromReader(reader, "TextAnswer", CType(Nothing, String))
        _numericAnswer = TryGetValueFromReader(reader, "NumericAnswer", CType(Nothing, Nullable(Of Double)))
        _standard = TryGetValueFromReader(reader, "Standard", CType(Nothing, String))
        _comment = TryGetValueFromReader(reader, "Comment", CType(Nothing, String))
        _checkedListInstanceCorrectiveActionID = TryGetValueFromReader(reader, "CheckedListInstanceCorrectiveActionID", CType(Nothing, Nullable(Of Integer)))
        _canAssignUser = TryGetValueFromReader(reader, "CanAssignUser", CByte(0))
        _assignedTaskUserID = TryGetValueFromReader(reader, "AssignedTaskUserID", CType(Nothing, Nullable(Of Int64)))
        _completedByUserID = TryGetValueFromReader(reader, "CompletedByUserID", CType(Nothing, Nullable(Of Int64)))
        ' By default the reader is closed after one row. A caller loading several rows from one
        ' reader must pass False, or the next Read will fail on a closed reader.
        If closeAfterRead Then reader.Close()
    End Sub
    ''' <summary>
    ''' Same mapping as the reader constructor, using the same key names. However, string fallbacks
    ''' here are String.Empty rather than Nothing, so code that tests for Nothing sees different
    ''' results depending on the source.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _checkedListInstanceDetailID = TryGetValueFromDictionary(dictionary, "CheckedListInstanceDetailID", Integer.MinValue)
        _checkedListInstanceID = TryGetValueFromDictionary(dictionary, "CheckedListInstanceID", Integer.MinValue)
        _checkedListDetailCategoryID = TryGetValueFromDictionary(dictionary, "CheckedListDetailCategoryID", Short.MinValue)
        _checkedListDetailSubCategoryID = TryGetValueFromDictionary(dictionary, "CheckedListDetailSubCategoryID", Short.MinValue)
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
        _isOptional = TryGetValueFromDictionary(dictionary, "IsOptional", CByte(0))
        _isComplete = TryGetValueFromDictionary(dictionary, "IsComplete", CType(Nothing, Boolean))
        _completionDate = TryGetValueFromDictionary(dictionary, "CompletionDate", CType(Nothing, Nullable(Of DateTime)))
        _postponedDate = TryGetValueFromDictionary(dictionary, "PostponedDate", CType(Nothing, Nullable(Of DateTime)))
        _textAnswer = TryGetValueFromDictionary(dictionary, "TextAnswer", String.Empty)
        _numericAnswer = TryGetValueFromDictionary(dictionary, "NumericAnswer", CType(Nothing, Nullable(Of Double)))
        _standard = TryGetValueFromDictionary(dictionary, "Standard", String.Empty)
        _comment = TryGetValueFromDictionary(dictionary, "Comment", String.Empty)
        _checkedListInstanceCorrectiveActionID = TryGetValueFromDictionary(dictionary, "CheckedListInstanceCorrectiveActionID", CType(Nothing, Nullable(Of Integer)))
        _canAssignUser = TryGetValueFromDictionary(dictionary, "CanAssignUser", CByte(0))
        _assignedTaskUserID = TryGetValueFromDictionary(dictionary, "AssignedTaskUserID", CType(Nothing, Nullable(Of Int64)))
        _completedByUserID = TryGetValueFromDictionary(dictionary, "CompletedByUserID", CType(Nothing, Nullable(Of Int64)))
    End Sub

    ''' <summary>
    ''' Copies through the public setters, so an override in a derived class runs for each value.
    ''' Each call also clears the cache, leaving it Nothing when done. A Nothing source raises
    ''' NullReferenceException on the first line.
    ''' </summary>
    Public Sub New(ByVal source As CheckedListInstanceDetail)
        Me.CheckedListInstanceDetailID = source.CheckedListInstanceDetailID
        Me.CheckedListInstanceID = source.CheckedListInstanceID
        Me.CheckedListDetailCategoryID = source.CheckedListDetailCategoryID
        Me.CheckedListDetailSubCategoryID = source.CheckedListDetailSubCategoryID
        Me.Title = source.Title
        Me.Question = source.Question
        Me.Help = source.Help
        Me.SortOrder = source.SortOrder
        Me.AnswerType = source.AnswerType
        Me.AllowedValues = source.AllowedValues
        Me.MinScore = source.MinScore
        Me.MaxScore = source.MaxScore
        Me.MinAcceptable = source.MinAcceptable
        Me.MaxAcceptable = source.MaxAcceptable
        Me.Weight = source.Weight
        Me.IsOptional = source.IsOptional
        Me.IsComplete = source.IsComplete
        Me.CompletionDate = source.CompletionDate
        Me.PostponedDate = source.PostponedDate
        Me.TextAnswer = source.TextAnswer
        Me.NumericAnswer = source.NumericAnswer
        Me.Standard = source.Standard
        Me.Comment = source.Comment
        Me.CheckedListInstanceCorrectiveActionID = source.CheckedListInstanceCorrectiveActionID
        Me.CanAssignUser = source.CanAssignUser
        Me.AssignedTaskUserID = source.AssignedTaskUserID
        Me.CompletedByUserID = source.CompletedByUserID
    End Sub

    ''' <summary>
    ''' Excluded from XML serialization because it only mirrors the fields already serialized
    ''' through the properties.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter clears it. The keys match the column names the
            ' reader and dictionary constructors look up, so the dictionary can be fed back into
            ' the dictionary constructor.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Values are boxed copies of the fields. Editing an entry changes nothing on the
                ' object, and such edits are discarded when any setter next rebuilds the cache.
                _items.Add("CheckedListInstanceDetailID", _checkedListInstanceDetailID)
                _items.Add("CheckedListInstanceID", _checkedListInstanceID)
                _items.Add("CheckedListDetailCategoryID", _checkedListDetailCategoryID)
                _items.Add("CheckedListDetailSubCategoryID", _checkedListDetailSubCategoryID)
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
                _items.Add("IsOptional", _isOptional)
                _items.Add("IsComplete", _isComplete)
                _items.Add("CompletionDate", _completionDate)
                _items.Add("PostponedDate", _postponedDate)
                _items.Add("TextAnswer", _textAnswer)
                _items.Add("NumericAnswer", _numericAnswer)
                _items.Add("Standard", _standard)
                _items.Add("Comment", _comment)
                _items.Add("CheckedListInstanceCorrectiveActionID", _checkedListInstanceCorrectiveActionID)
                _items.Add("CanAssignUser", _canAssignUser)
                _items.Add("AssignedTaskUserID", _assignedTaskUserID)
                _items.Add("CompletedByUserID", _completedByUserID)
            End If
            Return _items
        End Get
    End Property


    ''' <summary>
    ''' Holds the single shared sentinel instance, created on first access to Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As CheckedListInstanceDetail
    ''' <summary>
    ''' Every read returns the same instance. Because its setters are public, a value set on it is
    ''' seen by every later user of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As CheckedListInstanceDetail
        Get
            If _empty Is Nothing Then
                ' Filled through the setters with sentinels: MinValue for numbers, String.Empty
                ' for strings, 0 or False for flags, and Nothing for nullable fields.
                _empty = New CheckedListInstanceDetail
                With _empty
                    .CheckedListInstanceDetailID = Integer.MinValue
                    .CheckedListInstanceID = Integer.MinValue
                    .CheckedListDetailCategoryID = Short.MinValue
                    .CheckedListDetailSubCategoryID = Short.MinValue
                    .Title = String.Empty
                    .Question = String.Empty
                    .Help = String.Empty
                    .SortOrder = Short.MinValue
                    ' With Short.MinValue here, calling Answer on Empty reaches the Case Else
                    ' branch and throws.
                    .AnswerType = Short.MinValue
                    .AllowedValues = String.Empty
                    .MinScore = Double.MinValue
                    .MaxScore = Double.MinValue
                    .MinAcceptable = Double.MinValue
                    .MaxAcceptable = Double.MinValue
                    .Weight = Double.MinValue
                    .IsOptional = 0
                    .IsComplete = False
                    .CompletionDate = Nothing
                    .PostponedDate = Nothing
                    .TextAnswer = String.Empty
                    .NumericAnswer = Nothing
                    .Standard = String.Empty
                    .Comment = String.Empty
                    .CheckedListInstanceCorrectiveActionID = Nothing
                    .CanAssignUser = 0
                    .AssignedTaskUserID = Nothing
                    .CompletedByUserID = Nothing
                End With
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds, on each call, a new list of the public property descriptors in the same order as the
    ''' fields. GetProperty returns Nothing for a name with no matching property, so renaming a
    ''' property without updating its string here adds a Nothing entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim info As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim t As Type = GetType(CheckedListInstanceDetail)
        info.Add(t.GetProperty("CheckedListInstanceDetailID"))
        info.Add(t.GetProperty("CheckedListInstanceID"))
        info.Add(t.GetProperty("CheckedListDetailCategoryID"))
        info.Add(t.GetProperty("CheckedListDetailSubCategoryID"))
        info.Add(t.GetProperty("Title"))
        info.Add(t.GetProperty("Question"))
        info.Add(t.GetProperty("Help"))
        info.Add(t.GetProperty("SortOrder"))
        info.Add(t.GetProperty("AnswerType"))
        info.Add(t.GetProperty("AllowedValues"))
        info.Add(t.GetProperty("MinScore"))
        info.Add(t.GetProperty("MaxScore"))
        info.Add(t.GetProperty("MinAcceptable"))
        info.Add(t.GetProperty("MaxAcceptable"))
        info.Add(t.GetProperty("Weight"))
        info.Add(t.GetProperty("IsOptional"))
        info.Add(t.GetProperty("IsComplete"))
        info.Add(t.GetProperty("CompletionDate"))
        info.Add(t.GetProperty("PostponedDate"))
        info.Add(t.GetProperty("TextAnswer"))
        info.Add(t.GetProperty("NumericAnswer"))
        info.Add(t.GetProperty("Standard"))
        info.Add(t.GetProperty("Comment"))
        info.Add(t.GetProperty("CheckedListInstanceCorrectiveActionID"))
        info.Add(t.GetProperty("CanAssignUser"))
        info.Add(t.GetProperty("AssignedTaskUserID"))
        info.Add(t.GetProperty("CompletedByUserID"))
        Return info
    End Function
    ''' <summary>
    ''' Reader loading uses the same property list, so any property added to the reader constructor
    ''' must also be added to PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
End Class

Imports RENVATEC.Utilities

''' <summary>
''' A corrective action on a checklist. Every setter clears the cached Items dictionary. Key
''' returns the ID, and CheckedListCorrectiveActionCollection indexes items by it.
''' </summary>
<Serializable()> _
Public Class CheckedListCorrectiveAction
    Inherits MxBusinessObject

    Public Overridable Property CheckedListCorrectiveActionID As Integer
        Get
            Return _checkedListCorrectiveActionID
        End Get
        Set(value As Integer)
            _checkedListCorrectiveActionID = Value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _checkedListCorrectiveActionID As Integer

    Public Overridable Property CheckedListID As Integer
        Get
            Return _checkedListID
        End Get
        Set(value As Integer)
            _checkedListID = Value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _checkedListID As Integer

    Public Overridable Property Title As String
        Get
            Return _title
        End Get
        Set(value As String)
            _title = Value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _title As String

    Public Overridable Property Question As String
        Get
            Return _question
        End Get
        Set(value As String)
            _question = Value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _question As String

    Public Overridable Property Help As String
        Get
            Return _help
        End Get
        Set(value As String)
            _help = Value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _help As String

    Public Overridable Property AnswerType As Short
        Get
            Return _answerType
        End Get
        Set(value As Short)
            _answerType = Value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _answerType As Short

    Public Overridable Property AllowedValues As String
        Get
            Return _allowedValues
        End Get
        Set(value As String)
            _allowedValues = Value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _allowedValues As String

    Public Overridable Property IsOptional As Byte
        Get
            Return _isOptional
        End Get
        Set(value As Byte)
            _isOptional = Value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _isOptional As Byte

    Public Overridable Property CanAssignUser As Byte
        Get
            Return _canAssignUser
        End Get
        Set(value As Byte)
            _canAssignUser = Value
            _items = Nothing
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private _canAssignUser As Byte

    ''' <summary>
    ''' Creates a new instance of CheckedListCorrectiveAction using no default values.
    ''' </summary>
    ''' <remarks>
    ''' <example>
    ''' Any of the properties can be set using the object initializer syntax.
    ''' <code>
    ''' Dim newCheckedListCorrectiveAction As New CheckedListCorrectiveAction() With {.CheckedListCorrectiveActionID = value, .CheckedListID = value, .Title = value, .Question = value, .Help = value, .AnswerType = value, .AllowedValues = value, .IsOptional = value, .CanAssignUser = value}
    ''' </code>
    ''' </example>
    ''' </remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(
     ByVal checkedListCorrectiveActionID As Integer,
     ByVal checkedListID As Integer,
     ByVal title As String,
     ByVal question As String,
     ByVal help As String,
     ByVal answerType As Short,
     ByVal allowedValues As String,
     ByVal isOptional As Byte,
     ByVal canAssignUser As Byte)

        Me.New()
        _checkedListCorrectiveActionID = checkedListCorrectiveActionID
        _checkedListID = checkedListID
        _title = title
        _question = question
        _help = help
        _answerType = answerType
        _allowedValues = allowedValues
        _isOptional = isOptional
        _canAssignUser = canAssignUser
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me.New()
        ' Reads only the current row. String columns fall back to Nothing here but to
        ' String.Empty in the dictionary constructor; the two flags fall back to 0 in both.
        _checkedListCorrectiveActionID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CheckedListCorrectiveActionID", Integer.MinValue)
        _checkedListID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CheckedListID", Integer.MinValue)
        _title = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Title", Nothing)
        _question = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Question", Nothing)
        _help = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Help", Nothing)
        _answerType = MxDataUtility.TryGetValueFromReader(Of Short)(reader, "AnswerType", Short.MinValue)
        _allowedValues = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AllowedValues", Nothing)
        _isOptional = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "IsOptional", CType(0, Byte))
        _canAssignUser = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "CanAssignUser", CType(0, Byte))
        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        Me.New()
        ' Integer.MinValue and Short.MinValue are the same sentinels Empty uses for an
        ' unfilled ID or answer type.
        _checkedListCorrectiveActionID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CheckedListCorrectiveActionID", Integer.MinValue)
        _checkedListID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CheckedListID", Integer.MinValue)
        _title = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
        _question = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Question", String.Empty)
        _help = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Help", String.Empty)
        _answerType = MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "AnswerType", Short.MinValue)
        _allowedValues = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AllowedValues", String.Empty)
        _isOptional = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "IsOptional", CType(0, Byte))
        _canAssignUser = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "CanAssignUser", CType(0, Byte))
    End Sub

    ''' <summary>
    ''' Method allows access to the items of the object as a generic dictionary
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore>
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' Built once and reused until any setter sets _items to Nothing. The key names
            ' match the property names.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                _items.Add("CheckedListCorrectiveActionID", _checkedListCorrectiveActionID)
                _items.Add("CheckedListID", _checkedListID)
                _items.Add("Title", _title)
                _items.Add("Question", _question)
                _items.Add("Help", _help)
                _items.Add("AnswerType", _answerType)
                _items.Add("AllowedValues", _allowedValues)
                _items.Add("IsOptional", _isOptional)
                _items.Add("CanAssignUser", _canAssignUser)
            End If
            Return _items
        End Get
    End Property
    Private _items As Generic.Dictionary(Of String, Object)

    Public Shared ReadOnly Property Empty As CheckedListCorrectiveAction
        Get
            ' Created on first use and shared by every caller. Setting a property on Empty
            ' changes it for all of them.
            If _empty Is Nothing Then
                Dim emptyInstance As New CheckedListCorrectiveAction()
                With emptyInstance
                    .CheckedListCorrectiveActionID = Integer.MinValue
                    .CheckedListID = Integer.MinValue
                    .Title = String.Empty
                    .Question = String.Empty
                    .Help = String.Empty
                    .AnswerType = Short.MinValue
                    .AllowedValues = String.Empty
                    .IsOptional = CType(0, Byte)
                    .CanAssignUser = CType(0, Byte)
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <System.Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)>
    Private Shared _empty As CheckedListCorrectiveAction

    ''' <summary>
    ''' The order of these entries sets the column order of the reader returned by CreateReader,
    ''' so it must match the target table. Each name must match a property exactly, because
    ''' GetProperty returns Nothing for an unknown name and that Nothing would be added to the
    ''' list. Being Shared and Shadows, this runs only when called through
    ''' CheckedListCorrectiveAction, never through MxBusinessObject.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfoList As New PropertyInfoCollection()
        With GetType(CheckedListCorrectiveAction)
            propertyInfoList.Add(.GetProperty("CheckedListCorrectiveActionID"))
            propertyInfoList.Add(.GetProperty("CheckedListID"))
            propertyInfoList.Add(.GetProperty("Title"))
            propertyInfoList.Add(.GetProperty("Question"))
            propertyInfoList.Add(.GetProperty("Help"))
            propertyInfoList.Add(.GetProperty("AnswerType"))
            propertyInfoList.Add(.GetProperty("AllowedValues"))
            propertyInfoList.Add(.GetProperty("IsOptional"))
            propertyInfoList.Add(.GetProperty("CanAssignUser"))
        End With
        Return propertyInfoList
    End Function

    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns the same entries in the same order, so the bulk-copy columns always follow
        ' PropertyInformation. A new collection is built on each call.
        Return PropertyInformation()
    End Function

    ''' <summary>
    ''' Returns the single value that this object "Keys" itself on
    ''' </summary>
    Public ReadOnly Property Key As Integer
        Get
            ' A KeyedCollection records the key when an item is added. Changing
            ' CheckedListCorrectiveActionID afterwards leaves the item stored under its old
            ' key, so Contains and Item will no longer find it by the new ID.
            Return Me.CheckedListCorrectiveActionID
        End Get
    End Property

End Class

<Serializable()> _
Public Class CheckedListCorrectiveActionList
    Inherits List(Of CheckedListCorrectiveAction)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        Try
            While (reader.Read())
                ' Rows are read with closeAfterRead False so the loop can continue. The reader is
                ' closed at the end only when closeAfterRead is True; otherwise it is left open
                ' for the caller.
                MyBase.Add(New CheckedListCorrectiveAction(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns a collection of generic MxBusinessObject objects based on the existing collection/list.
    ''' </summary>
    ''' <remarks>
    ''' Useful when an interface is used on a method rather than a type. This allows as generic list to be returned rather then the explicit list.
    ''' </remarks>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' The new list holds the same object references; the actions themselves are not
        ' copied.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Returns a data reader that can be used to populate a table using SQLBulkCopy method CheckedListCorrectiveAction.PropertyInformation() property must define the columns and order.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of CheckedListCorrectiveAction)
        ' Rows are produced in list order, with columns taken from ReaderPropertyInformation.
        Return New MxBusinessObjectDataReader(Of CheckedListCorrectiveAction)(Me, CheckedListCorrectiveAction.ReaderPropertyInformation)
    End Function

End Class

''' <summary>
''' Collection must be indexed like a dictionary so that the found value can be used in a notification.
''' </summary>
''' <remarks>
''' Collection is the object type corresponding to a .SQL Table Type. The functions in this class should mimic methods that can be used as table valued parameters.
''' </remarks>
<Serializable()> _
Public Class CheckedListCorrectiveActionCollection
    Inherits ObjectModel.KeyedCollection(Of Integer, CheckedListCorrectiveAction)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Every item is indexed by its CheckedListCorrectiveActionID, so two items with the same
    ''' ID cannot both be held.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As CheckedListCorrectiveAction) As Integer
        Return item.Key
    End Function

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        Try
            While (reader.Read())
                ' MyBase.Add throws ArgumentException when the key is already present. Duplicate
                ' IDs in the rows stop the load, including several rows whose ID comes back as the
                ' Integer.MinValue fallback.
                MyBase.Add(New CheckedListCorrectiveAction(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns a data reader that can be used to populate a table using SQLBulkCopy method CheckedListCorrectiveAction.PropertyInformation() property must define the columns and order.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of CheckedListCorrectiveAction)
        ' Items are produced in collection order, with columns taken from
        ' ReaderPropertyInformation.
        Return New MxBusinessObjectDataReader(Of CheckedListCorrectiveAction)(Me, CheckedListCorrectiveAction.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Method is used to add items only if the key does not already exist in the collection.
    ''' </summary>
    Public Shadows Sub AddRange(rangeToAdd As Generic.IList(Of CheckedListCorrectiveAction))
        ' Keeps the first item for each key. An item whose key is already present, including
        ' one added earlier in this same call, is skipped without error. A Nothing list or a
        ' Nothing item throws NullReferenceException.
        For Each item As CheckedListCorrectiveAction In rangeToAdd
            If Contains(item.Key) = False Then
                MyBase.Add(item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Method is used to assign a found object to a collection.
    ''' </summary>
    ''' <param name="key">Key value to look for in the collection.</param>
    ''' <param name="value">The object where if the key is found the object is returned by ref. Value can be uninitialized at time of calling.</param>
    ''' <remarks>This method is functionally re-inventing a generic dictionary. Perhaps this class should simply inherit from a generic dictionary. This class will continue to use this method however.</remarks>
    Public Overloads Sub TryGetValue(key As Integer, ByRef value As CheckedListCorrectiveAction, Optional defaultValue As CheckedListCorrectiveAction = Nothing)
        ' Uses Contains and then Item, so the key is looked up twice. A missing key gives
        ' defaultValue, which is Nothing unless supplied, so value is always assigned.
        If (Contains(key)) Then
            value = Me.Item(key)
        Else
            value = defaultValue
        End If
    End Sub

End Class

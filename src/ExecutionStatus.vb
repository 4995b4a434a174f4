' Holds the result of an operation as an ExecutionStatusCode plus thirteen loosely typed payload
' slots. Instances come from the shared factories, the positional constructors, a data reader, a
' dictionary, another instance or the shared Empty. Every property setter throws away the cached
' Items dictionary, so the next Items read rebuilds it from the current fields. Items, the reader
' and dictionary constructors, Empty and PropertyInformation all use the same fourteen names in
' the same order, so renaming a slot means updating each of them.
Imports System.Reflection
Imports RENVATEC.Utilities, Brinofen.Common

<Serializable()> _
Public Class ExecutionStatus
    Inherits MxBusinessObject
#Region "members"
    ''' <summary>
    ''' The backing fields are hidden from the debugger, so only the properties show. Only
    ''' _integerReference (0) and _booleanReference (True) have initializers; the rest start at
    ''' their type defaults, so _integerReference2 starts at 0 rather than the Integer.MinValue used
    ''' by Empty and by the reader and dictionary constructors.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _executionCode As ExecutionStatusCode
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _referenceObject As System.Type
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _integerReference As Integer = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _integerReference2 As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _stringReference As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _executionState As RENVATEC.Utilities.State
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _executionText As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _objectReference As Object
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _objectReference2 As Object
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _objectReference3 As Object
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _listOfStringReference As List(Of String)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _executionStatusListReference As ExecutionStatusList
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _booleanReference As Boolean = True
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _exceptionReference As System.Exception
#End Region
#Region "constructors"
    ''' <summary>
    ''' Sets only the code and leaves every other field at its initial value. For example,
    ''' New(ExecutionStatusCode.Success) gives IntegerReference 0, IntegerReference2 0,
    ''' BooleanReference True and Nothing for the strings, objects, lists and exception.
    ''' </summary>
    Sub New(ByVal executionStatusCode As ExecutionStatusCode)
        _executionCode = executionStatusCode
    End Sub
    ''' <summary>
    ''' UnChanged uses this overload to carry a type and an integer with the code; the other slots
    ''' keep their initial values.
    ''' </summary>
    Sub New(ByVal executionStatusCode As ExecutionStatusCode, ByVal referenceObject As System.Type, ByVal integerReference As Integer)
        _executionCode = executionStatusCode
        _referenceObject = referenceObject
        _integerReference = integerReference
    End Sub
    Sub New(ByVal executionStatusCode As ExecutionStatusCode, ByVal stringReference As String)
        _executionCode = executionStatusCode
        _stringReference = stringReference
    End Sub
    ''' <summary>
    ''' True only for the Success code; any other code, including the NoCode held by Empty, gives
    ''' False.
    ''' </summary>
    Function IsSuccess() As Boolean
        Return _executionCode = ExecutionStatusCode.Success
    End Function
    Function IsUnchanged() As Boolean
        Return _executionCode = ExecutionStatusCode.Unchanged
    End Function
    ''' <summary>
    ''' Each shared factory returns a new instance, so a caller can change the result without
    ''' affecting anyone else, unlike the single shared Empty instance.
    ''' </summary>
    Public Shared Function DatabaseIssue() As ExecutionStatus
        Return New ExecutionStatus(ExecutionStatusCode.DatabaseIssue)
    End Function
    Public Shared Function Success() As ExecutionStatus
        Return New ExecutionStatus(ExecutionStatusCode.Success)
    End Function
    Public Shared Function GeneralError() As ExecutionStatus
        Return New ExecutionStatus(ExecutionStatusCode.GeneralError)
    End Function
    ''' <summary>
    ''' This is the only factory that fills payload slots: the given type and integer travel with
    ''' the Unchanged code, and IsUnchanged recognises the result.
    ''' </summary>
    Public Shared Function UnChanged(ByVal referenceType As System.Type, ByVal integerReference As Integer) As ExecutionStatus
        Return New ExecutionStatus(ExecutionStatusCode.Unchanged, referenceType, integerReference)
    End Function
    ''' <summary>
    ''' Shared lookup through EnumUtils for a code; it reads no instance and ignores ExecutionText.
    ''' </summary>
    Public Shared Function GetDescription(ByVal executionStatusCode As ExecutionStatusCode) As String
        Return EnumUtils(Of ExecutionStatusCode).GetDescription(executionStatusCode)
    End Function

    ''' <summary>
    ''' All fourteen setters store the value and then set _items to Nothing, so an Items dictionary
    ''' built earlier is never returned with stale values. The constructors other than the copy
    ''' constructor write fields directly and skip this step, which works only because _items is
    ''' Nothing on a new instance.
    ''' </summary>
    Public Property ExecutionCode As ExecutionStatusCode
        Get
            Return _executionCode
        End Get
        Set(value As ExecutionStatusCode)
            _executionCode = value
            _items = Nothing
        End Set
    End Property

    Public Property ReferenceObject As Type
        Get
            Return _referenceObject
        End Get
        Set(value As Type)
            _referenceObject = value
            _items = Nothing
        End Set
    End Property

    Public Property IntegerReference As Integer
        Get
            Return _integerReference
        End Get
        Set(value As Integer)
            _integerReference = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Integer.MinValue is the fallback used by Empty and the reader and dictionary constructors,
    ''' while New() and the short constructors leave this at 0.
    ''' </summary>
    Public Property IntegerReference2 As Integer
        Get
            Return _integerReference2
        End Get
        Set(value As Integer)
            _integerReference2 = value
            _items = Nothing
        End Set
    End Property

    Public Property StringReference As String
        Get
            Return _stringReference
        End Get
        Set(value As String)
            _stringReference = value
            _items = Nothing
        End Set
    End Property

    Public Property ExecutionState As RENVATEC.Utilities.State
        Get
            Return _executionState
        End Get
        Set(value As RENVATEC.Utilities.State)
            _executionState = value
            _items = Nothing
        End Set
    End Property

    Public Property ExecutionText As String
        Get
            Return _executionText
        End Get
        Set(value As String)
            _executionText = value
            _items = Nothing
        End Set
    End Property

    Public Property ObjectReference As Object
        Get
            Return _objectReference
        End Get
        Set(value As Object)
            _objectReference = value
            _items = Nothing
        End Set
    End Property

    Public Property ObjectReference2 As Object
        Get
            Return _objectReference2
        End Get
        Set(value As Object)
            _objectReference2 = value
            _items = Nothing
        End Set
    End Property

    Public Property ObjectReference3 As Object
        Get
            Return _objectReference3
        End Get
        Set(value As Object)
            _objectReference3 = value
            _items = Nothing
        End Set
    End Property

    Public Property ListOfStringReference As List(Of String)
        Get
            Return _listOfStringReference
        End Get
        Set(value As List(Of String))
            _listOfStringReference = value
            _items = Nothing
        End Set
    End Property

    Public Property ExecutionStatusListReference As ExecutionStatusList
        Get
            Return _executionStatusListReference
        End Get
        Set(value As ExecutionStatusList)
            _executionStatusListReference = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True on every path that is not given a value: the field initializer, the reader
    ''' and dictionary fallbacks, and Empty.
    ''' </summary>
    Public Property BooleanReference As Boolean
        Get
            Return _booleanReference
        End Get
        Set(value As Boolean)
            _booleanReference = value
            _items = Nothing
        End Set
    End Property

    Public Property ExceptionReference As System.Exception
        Get
            Return _exceptionReference
        End Get
        Set(value As System.Exception)
            _exceptionReference = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Leaves every field at its initializer, which differs from Empty: the strings here are
    ''' Nothing rather than String.Empty, and IntegerReference2 is 0 rather than Integer.MinValue.
    ''' </summary>
    Public Sub New()
        ' Needed for the new() Add constraint
    End Sub
    ''' <summary>
    ''' Assigns every slot by position and applies no defaults. To match what the reader and
    ''' dictionary constructors produce, a caller must pass those fallbacks itself, such as
    ''' Integer.MinValue for integerReference2.
    ''' </summary>
    Public Sub New(ByVal executionCode As ExecutionStatusCode, ByVal referenceObject As System.Type, ByVal integerReference As Integer, ByVal integerReference2 As Integer, ByVal stringReference As String, ByVal executionState As State, ByVal executionText As String, ByVal objectReference As Object, ByVal objectReference2 As Object, ByVal objectReference3 As Object, ByVal listOfStringReference As System.Collections.Generic.List(Of String), ByVal executionStatusListReference As ExecutionStatusList, ByVal booleanReference As Boolean, ByVal exceptionReference As Exception)

        _executionCode = executionCode
        _referenceObject = referenceObject
        _integerReference = integerReference
        _integerReference2 = integerReference2
        _stringReference = stringReference
        _executionState = executionState
        _executionText = executionText
        _objectReference = objectReference
        _objectReference2 = objectReference2
        _objectReference3 = objectReference3
        _listOfStringReference = listOfStringReference
        _executionStatusListReference = executionStatusListReference
        _booleanReference = booleanReference
        _exceptionReference = exceptionReference
    End Sub

    ''' <summary>
    ''' Reads each slot by column name through MxDataUtility.TryGetValueFromReader, with the third
    ''' argument as the fallback; strings fall back to Nothing here. The reader is closed at the end
    ''' unless closeAfterRead is False, so a caller that still needs the reader afterwards must pass
    ''' False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional closeAfterRead As Boolean = True)
        _executionCode = MxDataUtility.TryGetValueFromReader(reader, "ExecutionCode", ExecutionStatusCode.NoCode)
        _referenceObject = MxDataUtility.TryGetValueFromReader(reader, "ReferenceObject", CType(Nothing, Type))
        _integerReference = MxDataUtility.TryGetValueFromReader(reader, "IntegerReference", 0)
        _integerReference2 = MxDataUtility.TryGetValueFromReader(reader, "IntegerReference2", Integer.MinValue)
        _stringReference = MxDataUtility.TryGetValueFromReader(reader, "StringReference", CType(Nothing, String))
        _executionState = MxDataUtility.TryGetValueFromReader(reader, "ExecutionState", CType(Nothing, RENVATEC.Utilities.State))
        _executionText = MxDataUtility.TryGetValueFromReader(reader, "ExecutionText", CType(Nothing, String))
        _objectReference = MxDataUtility.TryGetValueFromReader(reader, "ObjectReference", CType(Nothing, Object))
        _objectReference2 = MxDataUtility.TryGetValueFromReader(reader, "ObjectReference2", CType(Nothing, Object))
        _objectReference3 = MxDataUtility.TryGetValueFromReader(reader, "ObjectReference3", CType(Nothing, Object))
        _listOfStringReference = MxDataUtility.TryGetValueFromReader(reader, "ListOfStringReference", CType(Nothing, List(Of String)))
        _executionStatusListReference = MxDataUtility.TryGetValueFromReader(reader, "ExecutionStatusListReference", CType(Nothing, ExecutionStatusList))
        _booleanReference = MxDataUtility.TryGetValueFromReader(reader, "BooleanReference", True)
        _exceptionReference = MxDataUtility.TryGetValueFromReader(reader, "ExceptionReference", CType(Nothing, Exception))
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same names and fallbacks as the reader constructor, except that StringReference and
    ''' ExecutionText fall back to String.Empty, as Empty does. The keys are the same ones Items
    ''' writes.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _executionCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExecutionCode", ExecutionStatusCode.NoCode)
        _referenceObject = MxDataUtility.TryGetValueFromDictionary(dictionary, "ReferenceObject", CType(Nothing, Type))
        _integerReference = MxDataUtility.TryGetValueFromDictionary(dictionary, "IntegerReference", 0)
        _integerReference2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "IntegerReference2", Integer.MinValue)
        _stringReference = MxDataUtility.TryGetValueFromDictionary(dictionary, "StringReference", String.Empty)
        _executionState = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExecutionState", CType(Nothing, RENVATEC.Utilities.State))
        _executionText = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExecutionText", String.Empty)
        _objectReference = MxDataUtility.TryGetValueFromDictionary(dictionary, "ObjectReference", CType(Nothing, Object))
        _objectReference2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "ObjectReference2", CType(Nothing, Object))
        _objectReference3 = MxDataUtility.TryGetValueFromDictionary(dictionary, "ObjectReference3", CType(Nothing, Object))
        _listOfStringReference = MxDataUtility.TryGetValueFromDictionary(dictionary, "ListOfStringReference", CType(Nothing, System.Collections.Generic.List(Of String)))
        _executionStatusListReference = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExecutionStatusListReference", CType(Nothing, ExecutionStatusList))
        _booleanReference = MxDataUtility.TryGetValueFromDictionary(dictionary, "BooleanReference", True)
        _exceptionReference = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExceptionReference", CType(Nothing, Exception))
    End Sub

    ''' <summary>
    ''' Copies through the property setters, so each assignment also clears _items. The
    ''' reference-typed slots (objects, the string list, the nested ExecutionStatusList and the
    ''' exception) end up shared with source, so changing the list through one instance shows in the
    ''' other. A source of Nothing throws on the first line.
    ''' </summary>
    Public Sub New(ByVal source As ExecutionStatus)
        Me.ExecutionCode = source.ExecutionCode
        Me.ReferenceObject = source.ReferenceObject
        Me.IntegerReference = source.IntegerReference
        Me.IntegerReference2 = source.IntegerReference2
        Me.StringReference = source.StringReference
        Me.ExecutionState = source.ExecutionState
        Me.ExecutionText = source.ExecutionText
        Me.ObjectReference = source.ObjectReference
        Me.ObjectReference2 = source.ObjectReference2
        Me.ObjectReference3 = source.ObjectReference3
        Me.ListOfStringReference = source.ListOfStringReference
        Me.ExecutionStatusListReference = source.ExecutionStatusListReference
        Me.BooleanReference = source.BooleanReference
        Me.ExceptionReference = source.ExceptionReference
    End Sub

#Region "Lazy Loading of Items Property"

    ''' <summary>
    ''' Cache behind Items. Nothing means not yet built or out of date, and every setter resets it.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlSerializer cannot serialize a Dictionary, so XmlIgnore keeps this computed view out of
    ''' XML output; the data still goes out through the individual properties.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built on the first read and then reused until a setter clears it. Value-type fields
            ' are boxed copies taken at build time, so editing the returned dictionary never
            ' changes the fields, and entries added to it last only until the next setter call.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("ExecutionCode", _executionCode)
                _items.Add("ReferenceObject", _referenceObject)
                _items.Add("IntegerReference", _integerReference)
                _items.Add("IntegerReference2", _integerReference2)
                _items.Add("StringReference", _stringReference)
                _items.Add("ExecutionState", _executionState)
                _items.Add("ExecutionText", _executionText)
                _items.Add("ObjectReference", _objectReference)
                _items.Add("ObjectReference2", _objectReference2)
                _items.Add("ObjectReference3", _objectReference3)
                _items.Add("ListOfStringReference", _listOfStringReference)
                _items.Add("ExecutionStatusListReference", _executionStatusListReference)
                _items.Add("BooleanReference", _booleanReference)
                _items.Add("ExceptionReference", _exceptionReference)
            End If
            Return _items
        End Get
    End Property

#End Region

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ExecutionStatus
    ''' <summary>
    ''' Created on first access and then shared, so every caller gets the same instance. Its setters
    ''' are public, so a change made through Empty is seen by every later reader; the copy
    ''' constructor gives an independent instance to modify.
    ''' </summary>
    Public Shared ReadOnly Property Empty As ExecutionStatus
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ExecutionStatus()
                With emptyInstance
                    .ExecutionCode = ExecutionStatusCode.NoCode
                    .ReferenceObject = Nothing
                    .IntegerReference = 0
                    .IntegerReference2 = Integer.MinValue
                    .StringReference = String.Empty
                    .ExecutionState = Nothing
                    .ExecutionText = String.Empty
                    .ObjectReference = Nothing
                    .ObjectReference2 = Nothing
                    .ObjectReference3 = Nothing
                    .ListOfStringReference = Nothing
                    .ExecutionStatusListReference = Nothing
                    .BooleanReference = True
                    .ExceptionReference = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base member of the same name for callers that go through ExecutionStatus.
    ''' Type.GetProperty returns Nothing for a name it cannot find, so a renamed property left
    ''' unchanged here adds a Nothing entry instead of failing.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        Dim t As Type = GetType(ExecutionStatus)
        pic.Add(t.GetProperty("ExecutionCode"))
        pic.Add(t.GetProperty("ReferenceObject"))
        pic.Add(t.GetProperty("IntegerReference"))
        pic.Add(t.GetProperty("IntegerReference2"))
        pic.Add(t.GetProperty("StringReference"))
        pic.Add(t.GetProperty("ExecutionState"))
        pic.Add(t.GetProperty("ExecutionText"))
        pic.Add(t.GetProperty("ObjectReference"))
        pic.Add(t.GetProperty("ObjectReference2"))
        pic.Add(t.GetProperty("ObjectReference3"))
        pic.Add(t.GetProperty("ListOfStringReference"))
        pic.Add(t.GetProperty("ExecutionStatusListReference"))
        pic.Add(t.GetProperty("BooleanReference"))
        pic.Add(t.GetProperty("ExceptionReference"))
        Return pic
    End Function
#End Region

End Class

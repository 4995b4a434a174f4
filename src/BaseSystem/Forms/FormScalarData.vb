' Holds one form value in four typed slots (text, floating point, integer and money) plus its
' identifier, as an abstract base for keyed form records. Derived classes fill the slots from a
' data reader through ReadFromReader or set them directly. SetValue and GetValue route a value to
' or from the slot that matches its type. Writing one slot leaves the others as they were.
Option Explicit On
Option Strict On

Namespace BaseSystem.Forms
Public MustInherit Class FormScalarData
    Inherits MxBusinessObject


    Private _formScalarDataID As Integer
    Public Property FormScalarDataID() As Integer
        Get
            Return _formScalarDataID
        End Get
        Set(ByVal value As Integer)
            _formScalarDataID = value
        End Set
    End Property

    Private _stringValue As String
    Public Property StringValue() As String
        Get
            Return _stringValue
        End Get
        Set(ByVal Value As String)
            _stringValue = Value
        End Set
    End Property

    Private _floatValue As Nullable(Of Double)
    Public Property FloatValue() As Nullable(Of Double)
        Get
            Return _floatValue
        End Get
        Set(ByVal Value As Nullable(Of Double))
            _floatValue = Value
        End Set
    End Property

    Private _integerValue As Nullable(Of Long)
    Public Property IntegerValue() As Nullable(Of Long)
        Get
            Return _integerValue
        End Get
        Set(ByVal Value As Nullable(Of Long))
            _integerValue = Value
        End Set
    End Property

    Private _moneyValue As Nullable(Of Decimal)
    Public Property MoneyValue() As Nullable(Of Decimal)
        Get
            Return _moneyValue
        End Get
        Set(ByVal Value As Nullable(Of Decimal))
            _moneyValue = Value
        End Set
    End Property


    ''' <summary>
    ''' Numeric slots start at zero and the text slot at an empty string rather than Nothing, so
    ''' derived constructors that rely on the implicit base call get zeros. Nullable addition in
    ''' those derived classes then yields numbers instead of Nothing.
    ''' </summary>
    Public Sub New()
        Me.FloatValue = 0.0R
        Me.IntegerValue = 0L
        Me.MoneyValue = 0.0D
        Me.StringValue = ""
    End Sub

    Public Sub New(ByVal formDataID As Integer, ByVal stringValue As String, ByVal floatValue As Nullable(Of Double), _
                   ByVal integerValue As Nullable(Of Long), ByVal moneyValue As Nullable(Of Decimal))
        MyBase.New()
        _formScalarDataID = formDataID
        _stringValue = stringValue
        _floatValue = floatValue
        _integerValue = integerValue
        _moneyValue = moneyValue
    End Sub

    ''' <summary>
    ''' When a column gives no value, the fallback passed here is used: Int32.MinValue for the
    ''' identifier and Nothing for each value slot. These fallbacks replace the zeros set by the
    ''' parameterless constructor.
    ''' </summary>
    Protected Sub ReadFromReader(ByVal reader As System.Data.IDataReader)
        _formScalarDataID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "FormScalarDataID", Int32.MinValue)
        _stringValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "StringValue", Nothing)
        _floatValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Nullable(Of Double))(reader, "FloatValue", Nothing)
        _integerValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Nullable(Of Long))(reader, "IntegerValue", Nothing)
        _moneyValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Nullable(Of Decimal))(reader, "MoneyValue", Nothing)
    End Sub


    ''' <summary>
    ''' Matches the exact runtime type, not assignability. Single widens to Double and Integer
    ''' widens to Long, while other types such as Short or Byte throw NotImplementedException. A
    ''' Nothing argument fails at GetType with a NullReferenceException.
    ''' </summary>
    Public Sub SetValue(ByVal value As Object)
        If value.GetType() Is GetType(String) Then
            ' The most specific type.  Check in case the other cases are overspecified
            Me.StringValue = CType(value, String)
        ElseIf value.GetType() Is GetType(Double) Then
            ' A double (if it fits)
            Me.FloatValue = CType(value, Double)
        ElseIf value.GetType() Is GetType(Single) Then
            ' A Single
            Me.FloatValue = CType(value, Double)  'Assigns to nullable Double type
        ElseIf value.GetType() Is GetType(Decimal) Then
            ' money
            Me.MoneyValue = CType(value, Decimal)
        ElseIf (value.GetType() Is GetType(Long) OrElse value.GetType() Is GetType(Integer)) Then
            ' integer value
            Me.IntegerValue = CType(value, Long)  'Assigns to nullable Long type
        Else
            ' Don't know what to do, throw an exception
            Throw New NotImplementedException("Invalid type for FormScalarData " + value.GetType().ToString())
        End If
    End Sub

    ''' <summary>
    ''' Returns the slot for T boxed as Object, and reading a numeric slot that holds no value
    ''' throws InvalidOperationException from Nullable.Value. When T is Integer, the boxed value is
    ''' still a Long. Single is not accepted here, even though SetValue takes it.
    ''' </summary>
    Public Function GetValue(Of T)() As Object
        If GetType(T) Is GetType(String) Then
            Return Me.StringValue
        ElseIf GetType(T) Is GetType(Double) Then
            Return Me.FloatValue.Value
        ElseIf GetType(T) Is GetType(Decimal) Then
            Return Me.MoneyValue.Value
        ElseIf (GetType(T) Is GetType(Long) OrElse GetType(T) Is GetType(Integer)) Then
            Return Me.IntegerValue.Value
        Else
            ' Don't know what to do, throw an exception
            Throw New NotImplementedException("Invalid type for FormScalarData " + GetType(T).ToString())
        End If
    End Function
End Class
End Namespace

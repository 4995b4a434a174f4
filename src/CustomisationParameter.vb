Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

''' <summary>
''' Each Is* helper tests ParameterType against one code: D for IsDate, F for IsFloat, V for
''' IsString and L for IsBigInt. Any other code, including an empty one, makes all four return
''' False.
''' </summary>
<Serializable()> _
Public Class CustomisationParameter
    Inherits MxBusinessObject

#Region " Common Members "

    Private _customisationId As Integer
    Private _parameterNumber As Integer
    Private _parameterDescription As String
    Private _parameterType As String
    Private _entityId As Long
    Private _intValue As Long
    Private _floatValue As Double
    Private _varcharValue As String
    Private _dateValue As Date

#End Region

#Region " Overrides Members "

    Private Shared _empty As CustomisationParameter
    ''' <summary>
    ''' Items builds this cache on its first read. Every property setter sets it back to
    ''' Nothing, so the next read rebuilds it from the current field values.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Property Helpers "

    ''' <summary>
    ''' Gets a value indicating if the parameter type is date
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsDate() As Boolean
        Get
            ' ToUpper makes the test case-insensitive, so "d" and "D" both match.
            ' A ParameterType of Nothing is not a match, so it returns False.
            If ParameterType IsNot Nothing AndAlso ParameterType.ToUpper = "D" Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicathing if the parameter type is  float
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsFloat() As Boolean
        Get
            If ParameterType IsNot Nothing AndAlso ParameterType.ToUpper = "F" Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating if the parameter type is String
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsString() As Boolean
        Get
            If ParameterType IsNot Nothing AndAlso ParameterType.ToUpper = "V" Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating if the parameter type is a big interger 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsBigInt() As Boolean
        Get
            If ParameterType IsNot Nothing AndAlso ParameterType.ToUpper = "L" Then Return True
            Return False
        End Get
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Base constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' This leaves strings as Nothing and numbers as zero, not the MinValue and
        ' DATETIME_NULL markers used by Empty and the other constructors.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Full constructor
    ''' </summary>
    ''' <param name="customisationId"></param>
    ''' <param name="parameterNumber"></param>
    ''' <param name="parameterDescription"></param>
    ''' <param name="parameterType"></param>
    ''' <param name="entityId"></param>
    ''' <param name="intValue"></param>
    ''' <param name="floatValue"></param>
    ''' <param name="varcharValue"></param>
    ''' <param name="dateValue"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal customisationId As Integer, ByVal parameterNumber As Integer, ByVal parameterDescription As String, ByVal parameterType As String, ByVal entityId As Long, ByVal intValue As Long, ByVal floatValue As Double, ByVal varcharValue As String, ByVal dateValue As Date)
        Me._customisationId = customisationId
        Me._parameterNumber = parameterNumber
        Me._parameterDescription = parameterDescription
        Me._parameterType = parameterType
        Me._entityId = entityId
        Me._intValue = intValue
        Me._floatValue = floatValue
        Me._varcharValue = varcharValue
        Me._dateValue = dateValue
    End Sub

    ''' <summary>
    ''' closeAfterRead defaults to True, so the reader is closed after this one row. Pass False
    ''' when more rows must be read from the same reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me._customisationId = MxDataUtility.TryGetValueFromReader(reader, "CustomisationId", Integer.MinValue)
        Me._parameterNumber = MxDataUtility.TryGetValueFromReader(reader, "ParameterNumber", Integer.MinValue)
        ' Here the string defaults are Nothing, while the dictionary constructor uses
        ' String.Empty. Code that tests for a missing string must handle both.
        Me._parameterDescription = MxDataUtility.TryGetValueFromReader(reader, "ParameterDescription", CType(Nothing, String))
        Me._parameterType = MxDataUtility.TryGetValueFromReader(reader, "ParameterType", CType(Nothing, String))
        Me._entityId = MxDataUtility.TryGetValueFromReader(reader, "EntityId", Long.MinValue)
        Me._intValue = MxDataUtility.TryGetValueFromReader(reader, "IntValue", Long.MinValue)
        Me._floatValue = MxDataUtility.TryGetValueFromReader(reader, "FloatValue", Double.MinValue)
        Me._varcharValue = MxDataUtility.TryGetValueFromReader(reader, "VarcharValue", CType(Nothing, String))
        Me._dateValue = MxDataUtility.TryGetValueFromReader(reader, "DateValue", MxConstants.DATETIME_NULL)
        ' Close runs only after every field has been read, so it must stay last.
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' Any key left out of the dictionary gets the same markers as Empty, except that
        ' ParameterDescription, ParameterType and VarcharValue get String.Empty.
        Me._customisationId = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomisationId", Integer.MinValue)
        Me._parameterNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "ParameterNumber", Integer.MinValue)
        Me._parameterDescription = MxDataUtility.TryGetValueFromDictionary(dictionary, "ParameterDescription", String.Empty)
        Me._parameterType = MxDataUtility.TryGetValueFromDictionary(dictionary, "ParameterType", String.Empty)
        Me._entityId = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityId", Long.MinValue)
        Me._intValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "IntValue", Long.MinValue)
        Me._floatValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "FloatValue", Double.MinValue)
        Me._varcharValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "VarcharValue", String.Empty)
        Me._dateValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "DateValue", MxConstants.DATETIME_NULL)
    End Sub

#End Region

#Region " Overridden Properties "

    ''' <summary>
    ''' Get a collection of items, holding the values of the fields keyed by field name.
    ''' </summary>
    ''' <value>The collection of items.</value>
    ''' <returns>The collection of items.</returns>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built once and handed back as the same instance. Edits made to
            ' it do not reach the fields. Those edits last only until the next setter clears
            ' the cache.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                ' These keys match the column and key names read by the constructors. Renaming
                ' one on either side breaks the round trip.
                _items.Add("CustomisationId", _customisationId)
                _items.Add("ParameterNumber", _parameterNumber)
                _items.Add("ParameterDescription", _parameterDescription)
                _items.Add("ParameterType", _parameterType)
                _items.Add("EntityId", _entityId)
                _items.Add("IntValue", _intValue)
                _items.Add("FloatValue", _floatValue)
                _items.Add("VarcharValue", _varcharValue)
                _items.Add("DateValue", _dateValue)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As CustomisationParameter
        Get
            ' The instance is shared and its setters are public, so a change made through
            ' Empty is seen by every caller that uses Empty.
            If _empty Is Nothing Then
                _empty = New CustomisationParameter
                With _empty
                    ' MinValue marks a field with no value, so a real value equal to MinValue
                    ' cannot be told apart from an empty one. The fields are set through the
                    ' properties, so each assignment also clears the Items cache.
                    .CustomisationId = Integer.MinValue
                    .ParameterNumber = Integer.MinValue
                    .ParameterDescription = String.Empty
                    ' An empty ParameterType makes IsDate, IsFloat, IsString and IsBigInt all
                    ' return False without throwing.
                    .ParameterType = String.Empty
                    .EntityId = Long.MinValue
                    .IntValue = Long.MinValue
                    .FloatValue = Double.MinValue
                    .VarcharValue = String.Empty
                    .DateValue = MxConstants.DATETIME_NULL
                End With
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Properities "

    Public Property CustomisationId() As Integer
        Get
            Return _customisationId
        End Get
        Set(ByVal value As Integer)
            _customisationId = value
            ' The changed fields may affect the Items dictionary
            _items = Nothing
        End Set
    End Property

    Public Property ParameterNumber() As Integer
        Get
            Return _parameterNumber
        End Get
        Set(ByVal value As Integer)
            _parameterNumber = value
            ' The changed fields may affect the Items dictionary
            _items = Nothing
        End Set
    End Property

    Public Property ParameterDescription() As String
        Get
            Return _parameterDescription
        End Get
        Set(ByVal value As String)
            _parameterDescription = value
            ' The changed fields may affect the Items dictionary
            _items = Nothing
        End Set
    End Property

    Public Property ParameterType() As String
        Get
            Return _parameterType
        End Get
        Set(ByVal value As String)
            _parameterType = value
            ' The changed fields may affect the Items dictionary
            _items = Nothing
        End Set
    End Property

    Public Property EntityId() As Long
        Get
            Return _entityId
        End Get
        Set(ByVal value As Long)
            _entityId = value
            ' The changed fields may affect the Items dictionary
            _items = Nothing
        End Set
    End Property

    Public Property IntValue() As Long
        Get
            Return _intValue
        End Get
        Set(ByVal value As Long)
            _intValue = value
            ' The changed fields may affect the Items dictionary
            _items = Nothing
        End Set
    End Property

    Public Property FloatValue() As Double
        Get
            Return _floatValue
        End Get
        Set(ByVal value As Double)
            _floatValue = value
            ' The changed fields may affect the Items dictionary
            _items = Nothing
        End Set
    End Property

    Public Property VarcharValue() As String
        Get
            Return _varcharValue
        End Get
        Set(ByVal value As String)
            _varcharValue = value
            ' The changed fields may affect the Items dictionary
            _items = Nothing
        End Set
    End Property

    Public Property DateValue() As Date
        Get
            Return _dateValue
        End Get
        Set(ByVal value As Date)
            _dateValue = value
            ' The changed fields may affect the Items dictionary
            _items = Nothing
        End Set
    End Property

#End Region

End Class

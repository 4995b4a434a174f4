Imports RENVATEC.Utilities
Imports Brinofen.Common


	''' <summary>
	''' A class representation for the OfflineFloatvalue entity for Venus
	''' </summary>
<Serializable()> _
Public Class OfflineFloatValue
Inherits MxBusinessObject

#Region "Private Members"

	' local copy of the properties
	Private _floatNumber As String
	Private _floatValue As Decimal
	Private _type As FloatType
	Private _timeStamp As Date
	Private Shared _empty As OfflineFloatValue
    ''' <summary>
    ''' Cached by Items and reset to Nothing by every setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Propertys Exposed - Getter/Setter"

	''' <summary>
	''' Gets or Sets the instance FloatNumber
	''' </summary>
	''' <value>The type of FloatNumber is String</value>
	Public Property FloatNumber() As String
		Get
			Return _floatNumber
		End Get
		Set(ByVal value As String)
			_floatNumber = value
            _items = Nothing
		End Set
	End Property

	''' <summary>
	''' Gets or Sets the instance FloatValue
	''' </summary>
	''' <value>The type of FloatValue is Decimal</value>
	Public Property FloatValue() As Decimal
		Get
			Return _floatValue
		End Get
		Set(ByVal value As Decimal)
			_floatValue = value
            _items = Nothing
		End Set
	End Property

	''' <summary>
	''' Gets or Sets the instance Type
	''' </summary>
    ''' <value>The type of Type is FloatType (an enumeration)</value>
    Public Property Type() As FloatType
		Get
			Return _type
		End Get
        Set(ByVal value As FloatType)
            _type = value
			_items = Nothing
		End Set
	End Property

	''' <summary>
	''' Gets or Sets the instance TimeStamp
	''' </summary>
	''' <value>The type of TimeStamp is Date</value>
	Public Property TimeStamp() As Date
		Get
			Return _timeStamp
		End Get
		Set(ByVal value As Date)
			_timeStamp = value
            _items = Nothing
		End Set
	End Property


#End Region

#Region "Constructors"

	Public Sub New()

    End Sub


    Public Sub New(ByVal floatNumber As String, ByVal floatValue As Decimal, ByVal type As FloatType, ByVal timeStamp As Date _
    )
		' set values
		_floatNumber = floatNumber
		_floatValue = floatValue
		_type = type
		_timeStamp = timeStamp

    End Sub

#Region "Serialization Constructor (Data Reader)"

    ''' <summary>
    ''' Initializes a new instance of the OfflineFloatValue class.
    ''' <br />Use this constructor for SmartClient Serialization when reading from a DataReader
    ''' </summary>
    ''' <param name="reader">An initialized data reader from the sproc</param>
    ''' <param name="closeAfterRead">True if the data reader should be closed after reading from it. False otherwise</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _floatNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FloatNumber", Nothing)
        ' Decimal.MinValue and DATETIME_NULL are the same values Empty uses for an unset amount
        ' and time.
        _floatValue = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "FloatValue", Decimal.MinValue)
        ' Nothing for an enum means 0, so a missing Type reads as StartingFloat and cannot be told
        ' apart from a real starting float.
        _type = MxDataUtility.TryGetValueFromReader(Of FloatType)(reader, "Type", Nothing)
        _timeStamp = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "TimeStamp", MxConstants.DATETIME_NULL)

        ' Closing ends the whole reader. Pass False when building one object per row in a loop.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

#End Region

#Region "Serialization Constructor (Dictionary)"

    Public Sub New(ByVal dictionary As IDictionary)
        ' Strings default to String.Empty here but to Nothing in the reader constructor.
        _floatNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FloatNumber", String.Empty)
        _floatValue = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "FloatValue", Decimal.MinValue)
        _type = MxDataUtility.TryGetValueFromDictionary(Of FloatType)(dictionary, "Type", Nothing)
        _timeStamp = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "TimeStamp", MxConstants.DATETIME_NULL)
    End Sub

#End Region

#Region "Copy Constructor"

    Public Sub New(ByVal source As OfflineFloatValue)
        FloatNumber = source.FloatNumber
        FloatValue = source.FloatValue
        Type = source.Type
        TimeStamp = source.TimeStamp
    End Sub

#End Region

#End Region

#Region "Items Property"

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
            ' Rebuilt from the fields after any setter clears it. Callers get the cached
            ' dictionary itself.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("FloatNumber", _floatNumber)
                _items.Add("FloatValue", _floatValue)
                _items.Add("Type", _type)
                _items.Add("TimeStamp", _timeStamp)
            End If

			Return _items
		End Get
	End Property


#End Region

#Region "Static Properties"

	''' <summary>
	''' Same instance on every call, so changes through its setters reach every caller. Its Type is
	''' StartingFloat because Nothing converts to 0.
	''' </summary>
	Public Shared ReadOnly Property Empty() As OfflineFloatValue
		Get
            If _empty Is Nothing Then
                Dim emptyInstance As New OfflineFloatValue()

                With emptyInstance
                    .FloatNumber = String.Empty
                    .FloatValue = Decimal.MinValue
                    .Type = Nothing
                    .TimeStamp = MxConstants.DATETIME_NULL
                End With
                _empty = emptyInstance
            End If

            Return _empty
		End Get
	End Property

#End Region

#Region "Enumerations"

    ''' <summary>
    ''' Type values from a reader or dictionary are converted to this enum, so these numbers must
    ''' stay in step with the source values.
    ''' </summary>
    Public Enum FloatType As Integer
        StartingFloat = 0
        ClosingFloat = 1
    End Enum

#End Region

End Class

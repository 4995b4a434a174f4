' CharacteristicValueDetail holds an attribute/value text pair plus a customisable flag.
' CharacteristicValueDetailList gathers these pairs to hand them out as an EntityBase list or
' through MxBusinessObjectDataReader. A setter changes its field only when the new value differs,
' and then clears the cached Items dictionary and raises OnPropertyChanged. Assigning an equal
' value therefore neither rebuilds Items nor notifies listeners. This class has no IDataReader
' constructor; instances come from arguments or an IDictionary.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data

Namespace BaseSystem.Characteristics

    <Serializable()> _
    Public Class CharacteristicValueDetail
        Inherits EntityBase

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Writes the fields directly, so building an instance this way raises no change
        ''' notifications.
        ''' </summary>
        Public Sub New(ByVal attribute As String, ByVal value As String, ByVal isCustomisable As Boolean)
            Me._attribute = attribute
            Me._value = value
            Me._isCustomisable = isCustomisable
        End Sub

        ''' <summary>
        ''' Uses the same keys that Items produces, with String.Empty passed as the default for both
        ''' strings.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _attribute = MxDataUtility.TryGetValueFromDictionary(dictionary, "Attribute", String.Empty)
            _value = MxDataUtility.TryGetValueFromDictionary(dictionary, "Value", String.Empty)
            _isCustomisable = MxDataUtility.TryGetValueFromDictionary(dictionary, "IsCustomisable", False)
        End Sub


        ''' <summary>
        ''' The snapshot is rebuilt only after a setter that actually changed a value, since equal
        ''' assignments leave _items in place.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("Attribute", _attribute)
                    _items.Add("Value", _value)
                    _items.Add("IsCustomisable", _isCustomisable)
                End If
                Return _items
            End Get
        End Property


        Public Overridable Property Attribute() As String
            Get
                Return _attribute
            End Get
            Set(ByVal value As String)
                ' The three clauses cover Nothing to text, text to different text, and text to
                ' Nothing; AndAlso binds tighter than OrElse. Example: "abc" to "ABC" counts as a
                ' change because String.Equals is case-sensitive, while Nothing to Nothing or
                ' "abc" to "abc" does nothing.
                If _attribute Is Nothing AndAlso Not value Is Nothing OrElse _
                        (Not value Is Nothing AndAlso Not _attribute.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _attribute Is Nothing) Then
                    _attribute = value
                    _items = Nothing
                    OnPropertyChanged("Attribute")
                End If
            End Set
        End Property

        Public Overridable Property Value() As String
            Get
                Return _value
            End Get
            Set(ByVal value As String)
                If _value Is Nothing AndAlso Not value Is Nothing OrElse _
                        (Not value Is Nothing AndAlso Not _value.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _value Is Nothing) Then
                    _value = value
                    _items = Nothing
                    OnPropertyChanged("Value")
                End If
            End Set
        End Property

        Public Overridable Property IsCustomisable() As Boolean
            Get
                Return _isCustomisable
            End Get
            Set(ByVal value As Boolean)
                ' CObj boxes the Boolean, and a boxed value is never Nothing, so only the Equals
                ' clause can pass: True to False notifies, False to False does not.
                If CObj(_isCustomisable) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _isCustomisable.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_isCustomisable) Is Nothing) Then
                    _isCustomisable = value
                    _items = Nothing
                    OnPropertyChanged("IsCustomisable")
                End If
            End Set
        End Property


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _attribute As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _value As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _isCustomisable As Boolean

        Private _items As Dictionary(Of String, Object)

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As CharacteristicValueDetail
        ''' <summary>
        ''' Built through the setters, which turn each Nothing string into String.Empty and so raise
        ''' notifications for Attribute and Value. IsCustomisable is already False and raises none.
        ''' The result is cached for later calls.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As CharacteristicValueDetail
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New CharacteristicValueDetail()
                    With emptyInstance
                        .Attribute = String.Empty
                        .Value = String.Empty
                        .IsCustomisable = False
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' The order here fixes the column order that CharacteristicValueDetailList.CreateReader
        ''' hands to the data reader.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim pic As New PropertyInfoCollection
            With GetType(CharacteristicValueDetail)
                pic.Add(.GetProperty("Attribute"))
                pic.Add(.GetProperty("Value"))
                pic.Add(.GetProperty("IsCustomisable"))
            End With
            Return pic
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class

    <Serializable()> _
    Public Class CharacteristicValueDetailList
        Inherits List(Of CharacteristicValueDetail)

        Public Sub New()
        End Sub

        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray)
        End Function

        ''' <summary>
        ''' Uses ReaderPropertyInformation, so the reader exposes Attribute, Value and
        ''' IsCustomisable in that order.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of CharacteristicValueDetail)
            Return New MxBusinessObjectDataReader(Of CharacteristicValueDetail)(Me, CharacteristicValueDetail.ReaderPropertyInformation)
        End Function

    End Class

End Namespace

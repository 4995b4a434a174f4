' Holds the settings of one alert threshold: its identity, parent key, name, message, unit and
' numeric value. Each property setter stores the value only when it really differs, then clears
' the cached Items dictionary and raises a property change. Items rebuilds that dictionary on its
' next read, so it always reflects the current fields. The constructors fill the fields directly,
' and the dictionary constructor falls back to empty strings, Absolute and zero. Empty,
' PropertyInformation and Key give a shared blank instance, the reflected property list and the
' identifying key.
Namespace BaseSystem.Rules
    ''' <summary>
    ''' Defines when to send an alert.
    ''' </summary>
    <Serializable()> _
    Public Class Threshold
        Inherits Common.Domain.EntityBase

        Public Event ThresholdReached As EventHandler(Of ThresholdEventArgs)
        Public Event ThresholdExceeded As EventHandler(Of ThresholdEventArgs)

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _id As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _parentKey As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _name As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _message As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _unit As ThresholdUnit = ThresholdUnit.Absolute
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _value As Double = 0
        ''' <summary>
        ''' Created on first read of Empty and then reused.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As Threshold
        ''' <summary>
        ''' Lazily built snapshot of the six property values. Every setter resets it to Nothing when
        ''' it stores a new value, so the next Items read rebuilds it.
        ''' </summary>
        Private _items As Generic.Dictionary(Of String, Object)

        Public Overridable Property Id As String
            Get
                Return _id
            End Get
            Set(ByVal value As String)
                ' The nested test never dereferences a null _id and treats two Nothing values as
                ' equal. Non-null strings are compared with ordinal, case-sensitive Equals, so
                ' changing "abc" to "ABC" counts as a change and raises the event.
                If _id Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _id.Equals(value) OrElse value Is Nothing AndAlso _id IsNot Nothing) Then
                    _id = value
                    _items = Nothing
                    OnPropertyChanged("Id")
                End If
            End Set
        End Property

        Public Overridable Property ParentKey As String
            Get
                Return _parentKey
            End Get
            Set(ByVal value As String)
                If _parentKey Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _parentKey.Equals(value) OrElse value Is Nothing AndAlso _parentKey IsNot Nothing) Then
                    _parentKey = value
                    _items = Nothing
                    OnPropertyChanged("ParentKey")
                End If
            End Set
        End Property

        Public Overridable Property Name As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                If _name Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _name.Equals(value) OrElse value Is Nothing AndAlso _name IsNot Nothing) Then
                    _name = value
                    _items = Nothing
                    OnPropertyChanged("Name")
                End If
            End Set
        End Property

        Public Overridable Property Message As String
            Get
                Return _message
            End Get
            Set(ByVal value As String)
                If _message Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _message.Equals(value) OrElse value Is Nothing AndAlso _message IsNot Nothing) Then
                    _message = value
                    _items = Nothing
                    OnPropertyChanged("Message")
                End If
            End Set
        End Property

        Public Overridable Property Unit As ThresholdUnit
            Get
                Return _unit
            End Get
            Set(ByVal value As ThresholdUnit)
                ' ThresholdUnit is a value type, so a boxed value is never Nothing and the test
                ' comes down to Not _unit.Equals(value).
                If CObj(_unit) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _unit.Equals(CObj(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_unit) IsNot Nothing) Then
                    _unit = value
                    _items = Nothing
                    OnPropertyChanged("Unit")
                End If
            End Set
        End Property

        Public Overridable Property Value As Double
            Get
                Return _value
            End Get
            Set(ByVal value As Double)
                ' As with Unit, only the Equals test matters. Setting 0 over 0 raises nothing,
                ' setting 5 over 0 raises a change, and Double.Equals treats NaN as equal to NaN,
                ' so NaN over NaN raises nothing either.
                If CObj(_value) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _value.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_value) IsNot Nothing) Then
                    _value = value
                    _items = Nothing
                    OnPropertyChanged("Value")
                End If
            End Set
        End Property

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns the fields directly, so no PropertyChanged event is raised during construction.
        ''' </summary>
        Public Sub New(id As String, parentKey As String, name As String, message As String, unit As ThresholdUnit, value As Double)
            _id = id
            _parentKey = parentKey
            _name = name
            _message = message
            _unit = unit
            _value = value
        End Sub

        ''' <summary>
        ''' Each key is looked up by its property name, with String.Empty, ThresholdUnit.Absolute
        ''' and 0.0 passed as the fallbacks.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _id = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Id", String.Empty)
            _parentKey = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ParentKey", String.Empty)
            _name = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
            _message = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Message", String.Empty)
            _unit = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of ThresholdUnit)(dictionary, "Unit", ThresholdUnit.Absolute)
            _value = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Value", 0.0)
        End Sub

        ''' <summary>
        ''' XmlIgnore keeps this derived dictionary out of XML serialization.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items As Generic.Dictionary(Of String, Object)
            Get
                ' The keys are the property names, in the same order PropertyInformation lists
                ' them.
                If _items Is Nothing Then
                    _items = New Generic.Dictionary(Of String, Object)
                    _items.Add("Id", _id)
                    _items.Add("ParentKey", _parentKey)
                    _items.Add("Name", _name)
                    _items.Add("Message", _message)
                    _items.Add("Unit", _unit)
                    _items.Add("Value", _value)
                End If
                Return _items
            End Get
        End Property

        Public Shared ReadOnly Property Empty As Threshold
            Get
                ' Filling the new instance through its setters raises a change for each string,
                ' which goes from Nothing to String.Empty. Unit and Value already hold Absolute
                ' and 0, so they raise nothing.
                If _empty Is Nothing Then
                    Dim emptyInstance As New Threshold
                    With emptyInstance
                        .Id = String.Empty
                        .ParentKey = String.Empty
                        .Name = String.Empty
                        .Message = String.Empty
                        .Unit = ThresholdUnit.Absolute
                        .Value = 0
                    End With
                    _empty = emptyInstance
                End If

                ' Every call returns this one shared instance, so a change made to it is seen by
                ' every caller of Empty.
                Return _empty
            End Get
        End Property

        'Here this doesn't reflect the fact that a Threshold inherits of Entitybase
        Public Shared Shadows Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            ' Lists only the six properties declared here, looked up by name, in the same order as
            ' Items.
            Dim props As New RENVATEC.Utilities.PropertyInfoCollection
            Dim type As Type = GetType(Threshold)
            props.Add(type.GetProperty("Id"))
            props.Add(type.GetProperty("ParentKey"))
            props.Add(type.GetProperty("Name"))
            props.Add(type.GetProperty("Message"))
            props.Add(type.GetProperty("Unit"))
            props.Add(type.GetProperty("Value"))
            Return props
        End Function

        ''' <summary>
        ''' Gives the same list as PropertyInformation, so columns read from a data reader map onto
        ''' the same six properties.
        ''' </summary>
        Public Shadows Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function

        Public ReadOnly Property Key As String
            Get
                ' Reads the Id property rather than the field, so a subclass that overrides Id
                ' changes Key too.
                Return Id
            End Get
        End Property

    End Class

End Namespace

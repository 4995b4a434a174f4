Imports System.Xml.Serialization
Imports Brinofen.Common.Data.DataHelper
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Namespace Inventory
''' <summary>
''' Safety stock rule. UPTCondition and SafetyStockUnit hold enum member names as strings; the Value
''' and Text properties turn them into enum values and descriptions.
''' </summary>
<Serializable()> _
Public Class SafetyStockRule
    Inherits EntityBase
#Region "Methods"
    Public Overrides Function ToString() As String
        ' Condition description, a space, then the quantity. With an empty condition the text is
        ' Nothing, which String.Format renders as empty, so a quantity of 5 gives " 5".
        Return String.Format("{0} {1}", UPTConditionText, UPTQuantity)
    End Function
#End Region

#Region "Properties"
    Public ReadOnly Property UPTConditionValue() As Conditions
        Get
            If Not String.IsNullOrEmpty(UPTCondition) Then
                ' The stored string must parse as a Conditions member (Enum.Parse is
                ' case-sensitive here). Anything else throws ArgumentException when this is read,
                ' not when the string is set.
                Return CType([Enum].Parse(GetType(Conditions), UPTCondition), Conditions)
            Else
                ' Nothing converts to the enum's zero value. An empty condition therefore reads
                ' the same as the member whose value is 0.
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property UPTConditionText() As String
        Get
            If Not String.IsNullOrEmpty(UPTCondition) Then
                ' Same parsing rule as UPTConditionValue, then the description of the parsed
                ' member.
                Return EnumUtils(Of Conditions).GetDescription(CType([Enum].Parse(GetType(Conditions), UPTCondition), Conditions))
            Else
                ' This is a Nothing string, not String.Empty, so callers must check for Nothing.
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property SafetyStockUnitValue() As EntityItem.EntityItemSafetyStock
        Get
            If Not String.IsNullOrEmpty(SafetyStockUnit) Then
                ' The stored string must be an EntityItemSafetyStock member name, or Enum.Parse
                ' throws.
                Return CType([Enum].Parse(GetType(EntityItem.EntityItemSafetyStock), SafetyStockUnit), EntityItem.EntityItemSafetyStock)
            Else
                ' Converts to the zero member of EntityItemSafetyStock, as in UPTConditionValue.
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property SafetyStockUnitText() As String
        Get
            If Not String.IsNullOrEmpty(SafetyStockUnit) Then
                Return EnumUtils(Of EntityItem.EntityItemSafetyStock).GetDescription(CType([Enum].Parse(GetType(EntityItem.EntityItemSafetyStock), SafetyStockUnit), EntityItem.EntityItemSafetyStock))
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region

#Region "Entity Field Declarations"
    '----------------------------------------------------------------------------------------
    '							Entity Field Declarations
    '		All private fields should be named with a _ followed by the property name
    '		This formating is important to allow the framework to create instances of your
    '		properties when dynamically necessary.
    '----------------------------------------------------------------------------------------
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _safetyStockRuleId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _uPTCondition As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _uPTQuantity As Single
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _safetyStockNumber As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _safetyStockUnit As String
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Entity Property Declarations"
    '----------------------------------------------------------------------------------------
    '						Entity Property Declarations
    '		Entity properties have change tracking built into them which allows the
    '		application to know when an object changes.
    '----------------------------------------------------------------------------------------
    ''' <summary>
    '''Gets or sets the current SafetyStockRuleId value for the current SafetyStockRule object.
    ''' </summary>
    ''' <value>Datatype: System.Int32</value>
    Public Overridable Property SafetyStockRuleId() As Integer
        Get
            Return _safetyStockRuleId
        End Get
        Set(ByVal value As Integer)
            ' CObj on a value type never yields Nothing. Only the Equals test decides whether a
            ' change is raised.
            If CObj(_safetyStockRuleId) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
            Not CObj(value) Is Nothing AndAlso Not _safetyStockRuleId.Equals(value) _
            OrElse CObj(value) Is Nothing AndAlso Not CObj(_safetyStockRuleId) Is Nothing Then
                _safetyStockRuleId = value
                'Manually added code to enable the rule engine to work
                'appropriately when the object actually changes
                _items = Nothing
                OnPropertyChanged("SafetyStockRuleId")
            End If
        End Set
    End Property

    ''' <summary>
    '''Gets or sets the current UPTCondition value for the current SafetyStockRule object.
    ''' </summary>
    ''' <value>Datatype: System.String</value>
    Public Overridable Property UPTCondition() As String
        Get
            Return _uPTCondition
        End Get
        Set(ByVal value As String)
            ' String.Equals is ordinal and case-sensitive, so "A" to "a" counts as a change.
            ' Nothing to String.Empty also counts.
            If _uPTCondition Is Nothing AndAlso Not value Is Nothing OrElse _
            Not value Is Nothing AndAlso Not _uPTCondition.Equals(value) _
            OrElse value Is Nothing AndAlso Not _uPTCondition Is Nothing Then
                _uPTCondition = value
                'Manually added code to enable the rule engine to work
                'appropriately when the object actually changes
                _items = Nothing
                OnPropertyChanged("UPTCondition")
            End If
        End Set
    End Property

    ''' <summary>
    '''Gets or sets the current UPTQuantity value for the current SafetyStockRule object.
    ''' </summary>
    ''' <value>Datatype: System.Single</value>
    Public Overridable Property UPTQuantity() As Single
        Get
            Return _uPTQuantity
        End Get
        Set(ByVal value As Single)
            ' Single.Equals treats NaN as equal to NaN, so assigning NaN twice raises the event
            ' only once.
            If CObj(_uPTQuantity) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
            Not CObj(value) Is Nothing AndAlso Not _uPTQuantity.Equals(value) _
            OrElse CObj(value) Is Nothing AndAlso Not CObj(_uPTQuantity) Is Nothing Then
                _uPTQuantity = value
                'Manually added code to enable the rule engine to work
                'appropriately when the object actually changes
                _items = Nothing
                OnPropertyChanged("UPTQuantity")
            End If
        End Set
    End Property

    ''' <summary>
    '''Gets or sets the current SafetyStockNumber value for the current SafetyStockRule object.
    ''' </summary>
    ''' <value>Datatype: System.Double</value>
    Public Overridable Property SafetyStockNumber() As Double
        Get
            Return _safetyStockNumber
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so a repeated NaN raises no second event.
            If CObj(_safetyStockNumber) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
            Not CObj(value) Is Nothing AndAlso Not _safetyStockNumber.Equals(value) _
            OrElse CObj(value) Is Nothing AndAlso Not CObj(_safetyStockNumber) Is Nothing Then
                _safetyStockNumber = value
                'Manually added code to enable the rule engine to work
                'appropriately when the object actually changes
                _items = Nothing
                OnPropertyChanged("SafetyStockNumber")
            End If
        End Set
    End Property

    ''' <summary>
    '''Gets or sets the current SafetyStockUnit value for the current SafetyStockRule object.
    ''' </summary>
    ''' <value>Datatype: System.String</value>
    Public Overridable Property SafetyStockUnit() As String
        Get
            Return _safetyStockUnit
        End Get
        Set(ByVal value As String)
            If _safetyStockUnit Is Nothing AndAlso Not value Is Nothing OrElse _
            Not value Is Nothing AndAlso Not _safetyStockUnit.Equals(value) _
            OrElse value Is Nothing AndAlso Not _safetyStockUnit Is Nothing Then
                _safetyStockUnit = value
                'Manually added code to enable the rule engine to work
                'appropriately when the object actually changes
                _items = Nothing
                OnPropertyChanged("SafetyStockUnit")
            End If
        End Set
    End Property

#End Region

#Region "Constructor Declarations"
    '----------------------------------------------------------------------------------------
    '							Begin Constructor Declarations
    '----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes a new instance of the <see cref="SafetyStockRule"/> class.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="SafetyStockRule"/> class.
    ''' </summary>
    ''' <param name="safetyStockRuleId">Sets the initial value for the SafetyStockRuleId property.</param>
    ''' <param name="uPTCondition">Sets the initial value for the UPTCondition property.</param>
    ''' <param name="uPTQuantity">Sets the initial value for the UPTQuantity property.</param>
    ''' <param name="safetyStockNumber">Sets the initial value for the SafetyStockNumber property.</param>
    ''' <param name="safetyStockUnit">Sets the initial value for the SafetyStockUnit property.</param>
    Public Sub New(ByVal safetyStockRuleId As Integer, ByVal uPTCondition As String, ByVal uPTQuantity As Single, ByVal safetyStockNumber As Double, ByVal safetyStockUnit As String)
        ' Fields are set without parsing. An unknown condition or unit name surfaces only when the
        ' Value or Text properties are read.
        Me._safetyStockRuleId = safetyStockRuleId
        Me._uPTCondition = uPTCondition
        Me._uPTQuantity = uPTQuantity
        Me._safetyStockNumber = safetyStockNumber
        Me._safetyStockUnit = safetyStockUnit
    End Sub
    ''' <summary>
    ''' Initializes a new instance of the <see cref="SafetyStockRule"/> class.
    ''' </summary>
    ''' <param name="dictionary">Sets the initial value by decomposing the dictionary.</param>
    ''' <remarks>All keys from the dictionary should map to the property names on the object
    ''' NOTE:  This constructor will not update unmapped properties in the dictionary</remarks>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Missing keys fall back to MinValue for numbers and String.Empty for strings. These match
        ' Empty, and the Value/Text getters treat String.Empty as absent.
        _safetyStockRuleId = TryGetValueFromDictionary(dictionary, "SafetyStockRuleId", Int32.MinValue)
        _uPTCondition = TryGetValueFromDictionary(dictionary, "UPTCondition", String.Empty)
        _uPTQuantity = TryGetValueFromDictionary(dictionary, "UPTQuantity", Single.MinValue)
        _safetyStockNumber = TryGetValueFromDictionary(dictionary, "SafetyStockNumber", Double.MinValue)
        _safetyStockUnit = TryGetValueFromDictionary(dictionary, "SafetyStockUnit", String.Empty)
    End Sub
    '----------------------------------------------------------------------------------------
    '							End of Constructor Declarations
    '----------------------------------------------------------------------------------------
#End Region

#Region "Dictionary Code"

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Cached snapshot, rebuilt after any setter clears _items.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("SafetyStockRuleId", _safetyStockRuleId)
                _items.Add("UPTCondition", _uPTCondition)
                _items.Add("UPTQuantity", _uPTQuantity)
                _items.Add("SafetyStockNumber", _safetyStockNumber)
                _items.Add("SafetyStockUnit", _safetyStockUnit)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region "Empty Code"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SafetyStockRule
    Public Shared ReadOnly Property Empty() As SafetyStockRule
        Get
            ' Shared instance created on first use, with every field at its unset value. Its Value
            ' and Text properties return Nothing or the zero member.
            If _empty Is Nothing Then
                Dim emptyInstance As New SafetyStockRule()
                With emptyInstance
                    .SafetyStockRuleId = Int32.MinValue
                    .UPTCondition = String.Empty
                    .UPTQuantity = Single.MinValue
                    .SafetyStockNumber = Double.MinValue
                    .SafetyStockUnit = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region "Reader Code"

    ''' <summary>
    ''' Used by the IMxBaseDataReader infrastructure to create a PropertyInfoCollection
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim ret As New PropertyInfoCollection

        Dim t As Type = GetType(SafetyStockRule)

        ' Each name must match a declared property, or GetProperty adds Nothing to the collection.
        ret.Add(t.GetProperty("SafetyStockRuleId"))
        ret.Add(t.GetProperty("UPTCondition"))
        ret.Add(t.GetProperty("UPTQuantity"))
        ret.Add(t.GetProperty("SafetyStockNumber"))
        ret.Add(t.GetProperty("SafetyStockUnit"))

        Return ret
    End Function

    ''' <summary>
    ''' Used by the IMxBaseDataReader infrastructure to create a PropertyInfoCollection
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

End Class
End Namespace

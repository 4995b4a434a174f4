Imports System.Xml.Serialization
Imports Brinofen.Common.Data.DataHelper
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Namespace Inventory
''' <summary>
''' Pan count rule for a product rule and, optionally, one sales item. It applies to a piece count
''' that meets PieceCountCondition relative to PieceCount.
''' </summary>
<Serializable()> _
Public Class InventoryItemPanCount
    Inherits EntityBase

#Region "Methods"
    ''' <summary>
    ''' Example with PieceCount 10: under GreaterThanOrEqualTo, 10 and 12 apply and 8 does not. Under
    ''' LessThan, 8 applies and 10 does not. A NaN count matches none of the three branches and
    ''' gives False.
    ''' </summary>
    Public Function PieceCountDoesApply(ByVal pieceCount As Double) As Boolean
        ' PieceCountCondition holds a Conditions member by name or number; anything else applies to no count.
        Dim condition As Conditions
        [Enum].TryParse(PieceCountCondition, condition)
        ' Exact floating-point comparison, so 9.9999 against 10 takes the less-than branch.
        If pieceCount = Me.PieceCount Then
            If condition = Conditions.EqualTo OrElse condition = Conditions.GreaterThanOrEqualTo OrElse condition = Conditions.LessThanOrEqualTo Then
                Return True
            End If
        ElseIf pieceCount > Me.PieceCount Then
            If condition = Conditions.GreaterThan OrElse condition = Conditions.GreaterThanOrEqualTo Then
                Return True
            End If
        ElseIf pieceCount < Me.PieceCount Then
            If condition = Conditions.LessThan OrElse condition = Conditions.LessThanOrEqualTo Then
                Return True
            End If
        End If
        ' Reached when the branch taken lists no matching condition.
        Return False
    End Function
#End Region

#Region "Entity Field Declarations"
    '----------------------------------------------------------------------------------------
    '							Entity Field Declarations
    '		All private fields should be named with a _ followed by the property name
    '		This formating is important to allow the framework to create instances of your
    '		properties when dynamically necessary.
    '----------------------------------------------------------------------------------------
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _id As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _productRuleId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemId As Nullable(Of Long)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pieceCount As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _batchText As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pieceCountCondition As String
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Entity Property Declarations"
    '----------------------------------------------------------------------------------------
    '						Entity Property Declarations
    '		Entity properties have change tracking built into them which allows the
    '		application to know when an object changes.
    '----------------------------------------------------------------------------------------
    ''' <summary>
    '''Gets or sets the current Id value for the current InventoryItemPanCount object.
    ''' </summary>
    ''' <value>Datatype: System.Int32</value>
    Public Overridable Property Id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            If CObj(_id) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
            Not CObj(value) Is Nothing AndAlso Not _id.Equals(value) _
            OrElse CObj(value) Is Nothing AndAlso Not CObj(_id) Is Nothing Then
                _id = value
                'Manually added code to enable the rule engine to work
                'appropriately when the object actually changes
                _items = Nothing
                OnPropertyChanged("Id")
            End If
        End Set
    End Property

    ''' <summary>
    '''Gets or sets the current ProductRuleId value for the current InventoryItemPanCount object.
    ''' </summary>
    ''' <value>Datatype: System.Int32</value>
    Public Overridable Property ProductRuleId() As Integer
        Get
            Return _productRuleId
        End Get
        Set(ByVal value As Integer)
            If CObj(_productRuleId) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
            Not CObj(value) Is Nothing AndAlso Not _productRuleId.Equals(value) _
            OrElse CObj(value) Is Nothing AndAlso Not CObj(_productRuleId) Is Nothing Then
                _productRuleId = value
                'Manually added code to enable the rule engine to work
                'appropriately when the object actually changes
                _items = Nothing
                OnPropertyChanged("ProductRuleId")
            End If
        End Set
    End Property

    ''' <summary>
    '''Gets or sets the current SalesItemId value for the current InventoryItemPanCount object.
    ''' </summary>
    ''' <value>Datatype: System.Nullable(Of System.Int64)</value>
    Public Overridable Property SalesItemId() As Nullable(Of Int64)
        Get
            Return _salesItemId
        End Get
        Set(ByVal value As Nullable(Of Int64))
            ' A value replacing Nothing, or Nothing replacing a value, counts as a change. Nothing
            ' over Nothing does not.
            If Not _salesItemId.HasValue AndAlso value.HasValue OrElse _
            _salesItemId.HasValue AndAlso Not _salesItemId.Value.Equals(value) Then
                _salesItemId = value
                'Manually added code to enable the rule engine to work
                'appropriately when the object actually changes
                _items = Nothing
                OnPropertyChanged("SalesItemId")
            End If
        End Set
    End Property

    ''' <summary>
    '''Gets or sets the current SalesItemDescription value for the current InventoryItemPanCount object.
    ''' </summary>
    ''' <value>Datatype: System.String</value>
    Public Overridable Property SalesItemDescription() As String
        Get
            Return _salesItemDescription
        End Get
        Set(ByVal value As String)
            If _salesItemDescription Is Nothing AndAlso Not value Is Nothing OrElse _
            Not value Is Nothing AndAlso Not _salesItemDescription.Equals(value) _
            OrElse value Is Nothing AndAlso Not _salesItemDescription Is Nothing Then
                _salesItemDescription = value
                'Manually added code to enable the rule engine to work
                'appropriately when the object actually changes
                _items = Nothing
                OnPropertyChanged("SalesItemDescription")
            End If
        End Set
    End Property

    ''' <summary>
    '''Gets or sets the current PieceCount value for the current InventoryItemPanCount object.
    ''' </summary>
    ''' <value>Datatype: System.Double</value>
    Public Overridable Property PieceCount() As Double
        Get
            Return _pieceCount
        End Get
        Set(ByVal value As Double)
            ' CObj on a Double never yields Nothing. Only Double.Equals decides, and it treats NaN
            ' as equal to NaN.
            If CObj(_pieceCount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
            Not CObj(value) Is Nothing AndAlso Not _pieceCount.Equals(value) _
            OrElse CObj(value) Is Nothing AndAlso Not CObj(_pieceCount) Is Nothing Then
                _pieceCount = value
                'Manually added code to enable the rule engine to work
                'appropriately when the object actually changes
                _items = Nothing
                OnPropertyChanged("PieceCount")
            End If
        End Set
    End Property

    ''' <summary>
    '''Gets or sets the current BatchText value for the current InventoryItemPanCount object.
    ''' </summary>
    ''' <value>Datatype: System.String</value>
    Public Overridable Property BatchText() As String
        Get
            Return _batchText
        End Get
        Set(ByVal value As String)
            If _batchText Is Nothing AndAlso Not value Is Nothing OrElse _
            Not value Is Nothing AndAlso Not _batchText.Equals(value) _
            OrElse value Is Nothing AndAlso Not _batchText Is Nothing Then
                _batchText = value
                'Manually added code to enable the rule engine to work
                'appropriately when the object actually changes
                _items = Nothing
                OnPropertyChanged("BatchText")
            End If
        End Set
    End Property

    ''' <summary>
    '''Gets or sets the current PieceCountCondition value for the current InventoryItemPanCount object.
    ''' </summary>
    ''' <value>Datatype: System.String</value>
    Public Overridable Property PieceCountCondition() As String
        Get
            Return _pieceCountCondition
        End Get
        Set(ByVal value As String)
            ' Ordinal, case-sensitive comparison, so a change in letter case alone raises the
            ' event.
            If _pieceCountCondition Is Nothing AndAlso Not value Is Nothing OrElse _
            Not value Is Nothing AndAlso Not _pieceCountCondition.Equals(value) _
            OrElse value Is Nothing AndAlso Not _pieceCountCondition Is Nothing Then
                _pieceCountCondition = value
                'Manually added code to enable the rule engine to work
                'appropriately when the object actually changes
                _items = Nothing
                OnPropertyChanged("PieceCountCondition")
            End If
        End Set
    End Property

#End Region

#Region "Constructor Declarations"
    '----------------------------------------------------------------------------------------
    '							Begin Constructor Declarations
    '----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes a new instance of the <see cref="InventoryItemPanCount"/> class.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="InventoryItemPanCount"/> class.
    ''' </summary>
    ''' <param name="id">Sets the initial value for the Id property.</param>
    ''' <param name="productRuleId">Sets the initial value for the ProductRuleId property.</param>
    ''' <param name="salesItemId">Sets the initial value for the SalesItemId property.</param>
    ''' <param name="salesItemDescription">Sets the initial value for the SalesItemDescription property.</param>
    ''' <param name="pieceCount">Sets the initial value for the PieceCount property.</param>
    ''' <param name="batchText">Sets the initial value for the BatchText property.</param>
    ''' <param name="pieceCountCondition">Sets the initial value for the PieceCountCondition property.</param>
    Public Sub New(ByVal id As Integer, ByVal productRuleId As Integer, ByVal salesItemId As Nullable(Of Int64), ByVal salesItemDescription As String, ByVal pieceCount As Double, ByVal batchText As String, ByVal pieceCountCondition As String)
        ' Fields are assigned directly, so no PropertyChanged is raised and the condition is not
        ' checked here.
        Me._id = id
        Me._productRuleId = productRuleId
        Me._salesItemId = salesItemId
        Me._salesItemDescription = salesItemDescription
        Me._pieceCount = pieceCount
        Me._batchText = batchText
        Me._pieceCountCondition = pieceCountCondition
    End Sub
    ''' <summary>
    ''' Initializes a new instance of the <see cref="InventoryItemPanCount"/> class.
    ''' </summary>
    ''' <param name="dictionary">Sets the initial value by decomposing the dictionary.</param>
    ''' <remarks>All keys from the dictionary should map to the property names on the object
    ''' NOTE:  This constructor will not update unmapped properties in the dictionary</remarks>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _id = TryGetValueFromDictionary(dictionary, "Id", Int32.MinValue)
        _productRuleId = TryGetValueFromDictionary(dictionary, "ProductRuleId", Int32.MinValue)
        ' The type argument is stated because a bare Nothing default carries no type to infer
        ' from.
        _salesItemId = TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "SalesItemId", _
        Nothing)
        _salesItemDescription = TryGetValueFromDictionary(dictionary, "SalesItemDescription", String.Empty)
        ' A missing PieceCount becomes Double.MinValue. Any finite piece count is greater than
        ' that in PieceCountDoesApply.
        _pieceCount = TryGetValueFromDictionary(dictionary, "PieceCount", Double.MinValue)
        _batchText = TryGetValueFromDictionary(dictionary, "BatchText", String.Empty)
        _pieceCountCondition = TryGetValueFromDictionary(dictionary, "PieceCountCondition", String.Empty)
    End Sub
    '----------------------------------------------------------------------------------------
    '							End of Constructor Declarations
    '----------------------------------------------------------------------------------------
#End Region

#Region "Dictionary Code"

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Id", _id)
                _items.Add("ProductRuleId", _productRuleId)
                ' A SalesItemId without a value is boxed as Nothing in the dictionary.
                _items.Add("SalesItemId", _salesItemId)
                _items.Add("SalesItemDescription", _salesItemDescription)
                _items.Add("PieceCount", _pieceCount)
                _items.Add("BatchText", _batchText)
                _items.Add("PieceCountCondition", _pieceCountCondition)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region "Empty Code"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As InventoryItemPanCount
    Public Shared ReadOnly Property Empty() As InventoryItemPanCount
        Get
            ' Shared instance built once. Changes made to it are seen by every caller.
            If _empty Is Nothing Then
                _empty = New InventoryItemPanCount()
                With _empty
                    .Id = Int32.MinValue
                    .ProductRuleId = Int32.MinValue
                    ' On a fresh instance this assignment is Nothing over Nothing, so no event is
                    ' raised.
                    .SalesItemId = Nothing
                    .SalesItemDescription = String.Empty
                    .PieceCount = Double.MinValue
                    .BatchText = String.Empty
                    .PieceCountCondition = String.Empty
                End With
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

        Dim t As Type = GetType(InventoryItemPanCount)

        ' The names must match the declared properties for GetProperty to find them.
        ret.Add(t.GetProperty("Id"))
        ret.Add(t.GetProperty("ProductRuleId"))
        ret.Add(t.GetProperty("SalesItemId"))
        ret.Add(t.GetProperty("SalesItemDescription"))
        ret.Add(t.GetProperty("PieceCount"))
        ret.Add(t.GetProperty("BatchText"))
        ret.Add(t.GetProperty("PieceCountCondition"))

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

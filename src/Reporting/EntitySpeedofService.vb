Imports RENVATEC.Utilities

Namespace Reporting

    ''' <summary>
    ''' Represents a daily snapshot, showing the current speed of o service of a given hierarchy
    ''' </summary>
    <Serializable()> _
    Public Class EntitySpeedofService
        Inherits MxBusinessObject

        'DEV2196 10/9/09 -Changed formatting for orders and pickup 
        ''' <summary>
        ''' Creates a new <see cref="EntitySpeedofService">EntitySpeedofService</see> object.
        ''' </summary>
        Public Sub New(ByVal orderActual As Nullable(Of Short), ByVal orderTarget As Short, ByVal pickupActual As Nullable(Of Short), ByVal pickupTarget As Short, ByVal actualFormat As String, ByVal targetFormat As String, ByVal goodColour As String, ByVal averageColour As String, ByVal badColour As String, ByVal notAvailableFormat As String)
            ' Only this constructor sets the formats and colours. Objects built any other way have
            ' Nothing formats, and String.Format then throws ArgumentNullException in the
            ' formatted properties. Actual comes before target here, the reverse of the four-value
            ' constructor.
            MyBase.new()
            _actualFormat = actualFormat
            _targetFormat = targetFormat
            _goodColour = goodColour
            _badColour = badColour
            _averageColour = averageColour
            _orderActual = orderActual
            _orderTarget = orderTarget
            _pickupActual = pickupActual
            _pickupTarget = pickupTarget
            _notAvailableFormat = notAvailableFormat
        End Sub

        ''' <summary>
        ''' The formats are composite formats that take the value as {0}; for example "{0}s" turns
        ''' 75 into "75s".
        ''' </summary>
        Private _actualFormat As String
        Private _targetFormat As String
        Private _notAvailableFormat As String
        Private _goodColour As String
        Private _averageColour As String
        Private _badColour As String
        Public ReadOnly Property ActualFormat() As String
            Get
                Return _actualFormat
            End Get
        End Property
        Public ReadOnly Property TargetFormat() As String
            Get
                Return _targetFormat
            End Get
        End Property

        Public ReadOnly Property OrderActualFormatted() As String
            Get
                If OrderActual.HasValue Then
                    Return String.Format(Me.ActualFormat, OrderActual.Value)
                Else
                    ' A missing actual shows the not-available text as it is, without passing it
                    ' through a format.
                    Return _notAvailableFormat
                End If
            End Get
        End Property
        Public ReadOnly Property OrderTargetFormatted() As String
            Get
                Return String.Format(TargetFormat, OrderTarget)
            End Get
        End Property
        Public ReadOnly Property OrderColour() As String
            Get
                Return GetColour(SpeedOfServiceType.Order)
            End Get
        End Property

        Public ReadOnly Property PickupActualFormatted() As String
            Get
                If PickupActual.HasValue Then
                    Return String.Format(Me.ActualFormat, PickupActual.Value)
                Else
                    Return _notAvailableFormat
                End If
            End Get
        End Property

        Public ReadOnly Property PickupTargetFormatted() As String
            Get
                Return String.Format(TargetFormat, PickupTarget)
            End Get
        End Property
        Public ReadOnly Property PickupColour() As String
            Get
                Return GetColour(SpeedOfServiceType.Pickup)
            End Get
        End Property

        ''' <summary>
        ''' Percentage distance of actual from target, in either direction. With target 60, an
        ''' actual of 75 or 45 both give 15 / 60 * 100 = 25. Returns Nothing when the actual is
        ''' missing. The / operator yields Double, so a zero target gives Infinity, or NaN when the
        ''' actual is also zero, rather than an exception.
        ''' </summary>
        Default Public ReadOnly Property Variance(ByVal type As SpeedOfServiceType) As Nullable(Of Double)
            Get
                Dim varianceResult As Nullable(Of Double) = Nothing
                Select Case type
                    Case SpeedOfServiceType.Order
                        If Me.OrderActual.HasValue Then
                            varianceResult = (System.Math.Abs(CInt(Me.OrderActual.Value) - CInt(Me.OrderTarget)) / Me.OrderTarget) * 100
                        End If
                    Case SpeedOfServiceType.Pickup
                        If Me.PickupActual.HasValue Then
                            varianceResult = (System.Math.Abs(CInt(Me.PickupActual.Value) - CInt(Me.PickupTarget)) / Me.PickupTarget) * 100
                        End If
                End Select
                Return varianceResult
            End Get
        End Property

        ''' <summary>
        ''' Grading bands: 0 to 10 is good, 11 to 40 is average, and 41 upwards is bad.
        ''' </summary>
        Private _goodRange As New Range(Of Double)(0, 10)
        Private _averageRange As New Range(Of Double)(11, 40)
        Private _badRange As New Range(Of Double)(41, Double.MaxValue)
        ''' <summary>
        ''' Bad is tested first, then average, then good. A variance that no range accepts, such as
        ''' one between 10 and 11, falls through to the average colour, as does a missing actual.
        ''' </summary>
        Private Function GetColour(ByVal type As SpeedOfServiceType) As String
            Dim varianceValue As Nullable(Of Double) = Me.Variance(type)
            If varianceValue.HasValue Then
                If _badRange.IsInRange(varianceValue.Value) Then
                    Return _badColour
                End If
                If _averageRange.IsInRange(varianceValue.Value) Then
                    Return _averageColour
                End If
                If _goodRange.IsInRange(varianceValue.Value) Then
                    Return _goodColour
                End If
            End If
            Return _averageColour
        End Function


        ''' <summary>
        ''' The target amount of time it takes to process an order.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _orderTarget As Short
        Public Overridable Property OrderTarget() As Short
            Get
                Return _orderTarget
            End Get
            Set(ByVal Value As Short)
                _orderTarget = Value
                ' Clearing _items makes Items rebuild from the fields on its next read. Every
                ' setter must do this, or Items returns stale values.
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' The actual amount of time taken to process and order.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _orderActual As Nullable(Of Short)
        Public Overridable Property OrderActual() As Nullable(Of Short)
            Get
                Return _orderActual
            End Get
            Set(ByVal Value As Nullable(Of Short))
                _orderActual = Value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' The target amount of time it takes to process a pickup.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _pickupTarget As Short
        Public Overridable Property PickupTarget() As Short
            Get
                Return _pickupTarget
            End Get
            Set(ByVal Value As Short)
                _pickupTarget = Value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' The actual amount of time taken to process a pickup.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _pickupActual As Nullable(Of Short)
        Public Overridable Property PickupActual() As Nullable(Of Short)
            Get
                Return _pickupActual
            End Get
            Set(ByVal Value As Nullable(Of Short))
                _pickupActual = Value
                _items = Nothing
            End Set
        End Property


        ''' <summary>
        ''' Instantiates a new <see cref="EntitySpeedofService">EntitySpeedofService</see> object with default values.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Instantiates a new <see cref="EntitySpeedofService">EntitySpeedofService</see> object with the given values.
        ''' </summary>
        ''' <param name="orderTarget">The target amount of time it takes to process an order.</param>
        ''' <param name="orderActual">The actual amount of time taken to process and order.</param>
        ''' <param name="pickupTarget">The target amount of time it takes to process a pickup.</param>
        ''' <param name="pickupActual">The actual amount of time taken to process a pickup.</param>
        Public Sub New(ByVal orderTarget As Short, ByVal orderActual As Nullable(Of Short), ByVal pickupTarget As Short, ByVal pickupActual As Nullable(Of Short))
            MyBase.new()
            _orderTarget = orderTarget
            _orderActual = orderActual
            _pickupTarget = pickupTarget
            _pickupActual = pickupActual
        End Sub

        ''' <summary>
        ''' Instantiates a new <see cref="EntitySpeedofService">EntitySpeedofService</see> object with values from the given <see cref="DataReader">DataReader</see>.
        ''' </summary>
        ''' <param name="reader">A <see cref="DataReader">DataReader</see> to load data from.</param>
        ''' <param name="closeAfterRead">If True the <see cref="DataReader">DataReader</see> will be closed after reading.  Default True.</param>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            MyBase.new()
            ' Reads the current row only, so the caller must already have called Read. Missing
            ' targets load as Short.MinValue, the same value Empty uses, and missing actuals load
            ' as Nothing.
            _orderTarget = MxDataUtility.TryGetValueFromReader(Of Short)(reader, "OrderTarget", Short.MinValue)
            _orderActual = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Short))(reader, "OrderActual", Nothing)
            _pickupTarget = MxDataUtility.TryGetValueFromReader(Of Short)(reader, "PickupTarget", Short.MinValue)
            _pickupActual = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Short))(reader, "PickupActual", Nothing)

            ' The reader is closed without an IsClosed check. Pass False when the reader still
            ' holds rows to read.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Instantiates a new <see cref="EntitySpeedofService">EntitySpeedofService</see> object with values from the given <see cref="IDictionary">IDictionary</see>.
        ''' </summary>
        ''' <param name="dictionary">An <see cref="IDictionary">IDictionary</see> to load data from.</param>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            ' Uses the same defaults as the reader constructor, so both sources give identical
            ' objects for missing keys.
            _orderTarget = MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "OrderTarget", Short.MinValue)
            _orderActual = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Short))(dictionary, "OrderActual", Nothing)
            _pickupTarget = MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "PickupTarget", Short.MinValue)
            _pickupActual = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Short))(dictionary, "PickupActual", Nothing)
        End Sub

        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' See <see cref="MxBusinessObject.Items">MxBusinessObject.Items</see>.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built lazily from the fields and cached until a setter clears it. Keys match the
                ' names used by PropertyInformation.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("OrderTarget", _orderTarget)
                    _items.Add("OrderActual", _orderActual)
                    _items.Add("PickupTarget", _pickupTarget)
                    _items.Add("PickupActual", _pickupActual)
                End If

                Return _items
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As EntitySpeedofService
        ''' <summary>
        ''' Returns default values for a <see cref="EntitySpeedofService">EntitySpeedofService</see> object.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As EntitySpeedofService
            Get
                ' One shared instance serves every caller. Its setters are public, so a change
                ' made through Empty is seen everywhere.
                If _empty Is Nothing Then
                    _empty = New EntitySpeedofService
                    With _empty
                        .OrderTarget = Short.MinValue
                        .OrderActual = Nothing
                        .PickupTarget = Short.MinValue
                        .PickupActual = Nothing
                    End With
                    Return _empty
                Else
                    Return _empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns a <see cref="PropertyInfoCollection">PropertyInfoCollection</see> to use as reference for the properties of this object.
        ''' </summary>
        Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
            ' Names must match the property names exactly, because GetProperty returns Nothing for
            ' a name that does not exist.
            Dim col As New PropertyInfoCollection
            With GetType(EntitySpeedofService)
                col.Add(.GetProperty("OrderTarget"))
                col.Add(.GetProperty("OrderActual"))
                col.Add(.GetProperty("PickupTarget"))
                col.Add(.GetProperty("PickupActual"))
            End With

            Return col
        End Function

        ''' <summary>
        ''' Returns a <see cref="PropertyInfoCollection">PropertyInfoCollection</see> to use as reference for the properties in a reader.
        ''' </summary>
        Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return EntitySpeedofService.PropertyInformation
        End Function

    End Class
End Namespace

' Holds one interval rule row as an entity. It has integer keys, three Double bounds and an Int16
' lead time, and each setter raises property-change notifications and clears a cached name/value
' map. Instances come from the constructors, an IDictionary, or the shared Empty marker whose
' fields all hold the type's MinValue. Items rebuilds the map lazily from the fields after any
' effective change. IntervalRuleList holds these rules and exposes them as a base-entity list or
' as a reader over the properties listed by PropertyInformation.
Imports System.Data.SqlClient

Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities.Extensions

Namespace Inventory
    <Serializable()> _
    Public Class IntervalRule
        Inherits EntityBase

#Region " Property Handling Section "

        ''' <summary>
        ''' Id is a plain Integer, so "no value" is Integer.MinValue, as written by the dictionary
        ''' constructor and Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _id As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _productRuleId As Integer
        ''' <summary>
        ''' IntervalStart, Start and End are independent Doubles, and no code here relates one to
        ''' another.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _intervalStart As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _start As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _end As Double
        ''' <summary>
        ''' Int16 limits this value to -32768 through 32767, and Int16.MinValue is the "no value"
        ''' marker.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _secondsPriorToDisplay As Int16
        ''' <summary>
        ''' Shared cache for Empty, filled on first access.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As IntervalRule
        ''' <summary>
        ''' Cached map for Items. Nothing means it must be rebuilt, and every setter that changes a
        ''' value clears it.
        ''' </summary>
        Private _items As System.Collections.Generic.Dictionary(Of String, Object)

        Public Overridable Property Id() As Integer
            Get
                Return _id
            End Get
            Set(ByVal value As Integer)
                ' CObj of an Integer is never Nothing, so the guard reduces to Not
                ' _id.Equals(value). Assigning the current value raises nothing and keeps the
                ' cached Items.
                If (CObj(_id) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _id.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_id) IsNot Nothing)) Then
                    _id = value
                    _items = Nothing
                    OnPropertyChanged("Id")
                End If
            End Set
        End Property

        Public Overridable Property ProductRuleId() As Integer
            Get
                Return _productRuleId
            End Get
            Set(ByVal value As Integer)
                If (CObj(_productRuleId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _productRuleId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_productRuleId) IsNot Nothing)) Then
                    _productRuleId = value
                    _items = Nothing
                    OnPropertyChanged("ProductRuleId")
                End If
            End Set
        End Property

        Public Overridable Property IntervalStart() As Double
            Get
                Return _intervalStart
            End Get
            Set(ByVal value As Double)
                ' Double.Equals counts NaN as equal to NaN and 0.0 as equal to -0.0, so
                ' re-assigning either raises no change.
                If (CObj(_intervalStart) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _intervalStart.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_intervalStart) IsNot Nothing)) Then
                    _intervalStart = value
                    _items = Nothing
                    OnPropertyChanged("IntervalStart")
                End If
            End Set
        End Property

        Public Overridable Property Start() As Double
            Get
                Return _start
            End Get
            Set(ByVal value As Double)
                If (CObj(_start) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _start.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_start) IsNot Nothing)) Then
                    _start = value
                    _items = Nothing
                    OnPropertyChanged("Start")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Bracketed because End is a Visual Basic keyword. The notification and the Items key are
        ''' both the plain name "End".
        ''' </summary>
        Public Overridable Property [End]() As Double
            Get
                Return _end
            End Get
            Set(ByVal value As Double)
                If (CObj(_end) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _end.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_end) IsNot Nothing)) Then
                    _end = value
                    _items = Nothing
                    OnPropertyChanged("End")
                End If
            End Set
        End Property

        Public Overridable Property SecondsPriorToDisplay() As Int16
            Get
                Return _secondsPriorToDisplay
            End Get
            Set(ByVal value As Int16)
                If (CObj(_secondsPriorToDisplay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _secondsPriorToDisplay.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_secondsPriorToDisplay) IsNot Nothing)) Then
                    _secondsPriorToDisplay = value
                    _items = Nothing
                    OnPropertyChanged("SecondsPriorToDisplay")
                End If
            End Set
        End Property
#End Region

#Region " Constructors & object reader "

        ''' <summary>
        ''' Fields stay at 0 rather than the MinValue markers that the dictionary constructor and
        ''' Empty use.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns the fields directly, so no PropertyChanged is raised and Items is built on first
        ''' read.
        ''' </summary>
        Public Sub New(ByVal id As Integer, _
                       ByVal productRuleId As Integer, _
                       ByVal intervalStart As Double, _
                       ByVal start As Double, _
                       ByVal [end] As Double, _
                       ByVal secondsPriorToDisplay As Int16)
            _id = id
            _productRuleId = productRuleId
            _intervalStart = intervalStart
            _start = start
            _end = [end]
            _secondsPriorToDisplay = secondsPriorToDisplay
        End Sub

        ''' <summary>
        ''' Every absent key falls back to the type's MinValue. The key names match those written by
        ''' Items.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _id = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Id", Integer.MinValue)
            _productRuleId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ProductRuleId", Integer.MinValue)
            _intervalStart = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "IntervalStart", Double.MinValue)
            _start = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Start", Double.MinValue)
            _end = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "End", Double.MinValue)
            _secondsPriorToDisplay = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "SecondsPriorToDisplay", Int16.MinValue)
        End Sub

        ''' <summary>
        ''' XmlIgnore keeps the computed map out of XML output.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get

                ' Built from the current fields on first read after construction or after any
                ' effective setter call. The values are boxed copies, so edits to the dictionary
                ' do not reach the fields.
                If Me._items Is Nothing Then
                    Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
                    Me._items.Add("Id", Me._id)
                    Me._items.Add("ProductRuleId", Me._productRuleId)
                    Me._items.Add("IntervalStart", Me._intervalStart)
                    Me._items.Add("Start", Me._start)
                    Me._items.Add("End", Me._end)
                    Me._items.Add("SecondsPriorToDisplay", Me._secondsPriorToDisplay)
                End If

                Return _items
            End Get
        End Property
#End Region

#Region " Static Methods "

        ''' <summary>
        ''' Builds into a local and assigns the shared field only after every property is set, so
        ''' _empty never refers to a half-filled instance.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As IntervalRule
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New IntervalRule
                    With emptyInstance
                        ' On the fresh instance every field is 0, so each MinValue assignment is a
                        ' change and raises its own PropertyChanged.
                        .Id = Integer.MinValue
                        .ProductRuleId = Integer.MinValue
                        .IntervalStart = Double.MinValue
                        .Start = Double.MinValue
                        .End = Double.MinValue
                        .SecondsPriorToDisplay = Int16.MinValue
                    End With
                    _empty = emptyInstance
                End If
                ' The same instance is returned on every call, so a change made through it is seen
                ' by all later callers.
                Return _empty
            End Get
        End Property
#End Region

#Region " Column Identification "

        ''' <summary>
        ''' Property order matches the Items keys and the constructor parameters. GetProperty
        ''' returns Nothing for an unknown name, so renames must be mirrored here.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim info As New PropertyInfoCollection

            Dim t As System.Type = GetType(IntervalRule)

            info.Add(t.GetProperty("Id"))
            info.Add(t.GetProperty("ProductRuleId"))
            info.Add(t.GetProperty("IntervalStart"))
            info.Add(t.GetProperty("Start"))
            info.Add(t.GetProperty("End"))
            info.Add(t.GetProperty("SecondsPriorToDisplay"))

            Return info
        End Function
        ''' <summary>
        ''' Same list as PropertyInformation, used by CreateReader.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class
    ''' <summary>
    ''' Rule list filled from an existing sequence or through the inherited List methods.
    ''' </summary>
    <Serializable()> _
    Public Class IntervalRuleList
        Inherits System.Collections.Generic.List(Of IntervalRule)

        Public Sub New()
        End Sub
        Public Sub New(ByVal collection As IEnumerable(Of IntervalRule))
            MyBase.New(collection)
        End Sub

        ''' <summary>
        ''' A new list of the same item references, typed as EntityBase through array covariance.
        ''' </summary>
        Public Function ToBaseList() As Generic.List(Of EntityBase)
            Return New Generic.List(Of EntityBase)(ToArray)
        End Function
        ''' <summary>
        ''' Exposes the list as a reader whose columns follow ReaderPropertyInformation.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of IntervalRule)
            Return New MxBusinessObjectDataReader(Of IntervalRule)(Me, IntervalRule.ReaderPropertyInformation)
        End Function
    End Class
End Namespace

' Models one row of daily labour figures (hours, crew value, net sales, target and actual SPH,
' percent of sales) as an EntityBase. It can be built from a DataRow, a data reader's current row,
' a dictionary, plain arguments or another instance. Each property setter stores a value only when
' it differs from the current one. It then drops the cached Items dictionary and raises
' OnPropertyChanged, so the next read of Items is rebuilt from the fields. Empty gives one shared
' instance holding the fallback values the loaders pass. PropertyInformation lists the ten
' properties through reflection, and ReaderPropertyInformation hands that list on unchanged.
Imports System.Reflection
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Reporting
    
    ' Root Type: DailyReconciliationRS_Labour
    <Serializable()> _
    Public Class DailyReconciliationRS_Labour
        Inherits EntityBase
        
        ''' <summary>
        ''' Leaves every field at its declared initial value: EntityID 0, Entity Nothing, Date the
        ''' default Date, all doubles 0. These differ from Empty, whose EntityID is Long.MinValue,
        ''' Entity String.Empty and Date MxConstants.DATETIME_NULL.
        ''' </summary>
        Public Sub New()
        End Sub
        
        ''' <summary>
        ''' Arguments go straight into the fields, so no equality check runs and no PropertyChanged
        ''' event is raised during construction.
        ''' </summary>
        Public Sub New( _
                    ByVal entityID As Long, _
                    ByVal entity As String, _
                    ByVal [date] As Date, _
                    ByVal crewHours As Double, _
                    ByVal crewValue As Double, _
                    ByVal supervisorHours As Double, _
                    ByVal netSales As Double, _
                    ByVal targetSPH As Double, _
                    ByVal actualSPH As Double, _
                    ByVal percentSales As Double)
            
            _entityID = entityID
            _entity = entity
            _date = [date]
            _crewHours = crewHours
            _crewValue = crewValue
            _supervisorHours = supervisorHours
            _netSales = netSales
            _targetSPH = targetSPH
            _actualSPH = actualSPH
            _percentSales = percentSales
        End Sub
        
        ''' <summary>
        ''' Reads each column by name, passing Long.MinValue, Nothing, DATETIME_NULL or 0 as the
        ''' third argument. Entity gets Nothing here, while the dictionary constructor and Empty use
        ''' String.Empty. Code that compares against Empty.Entity can therefore treat the same
        ''' missing value differently depending on the source.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _entityID = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
            _entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
            _date = DataHelper.TryGetValueFromRow(Of DateTime)(row, "Date", MxConstants.DATETIME_NULL)
            _crewHours = DataHelper.TryGetValueFromRow(Of Double)(row, "CrewHours", 0)
            _crewValue = DataHelper.TryGetValueFromRow(Of Double)(row, "CrewValue", 0)
            _supervisorHours = DataHelper.TryGetValueFromRow(Of Double)(row, "SupervisorHours", 0)
            _netSales = DataHelper.TryGetValueFromRow(Of Double)(row, "NetSales", 0)
            _targetSPH = DataHelper.TryGetValueFromRow(Of Double)(row, "TargetSPH", 0)
            _actualSPH = DataHelper.TryGetValueFromRow(Of Double)(row, "ActualSPH", 0)
            _percentSales = DataHelper.TryGetValueFromRow(Of Double)(row, "PercentSales", 0)
        End Sub
        
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub
        
        ''' <summary>
        ''' Reads only the reader's current row and never calls Read, so the caller must advance the
        ''' reader first. The one-argument overload passes True and closes the reader after this
        ''' single row, so loops over many rows must pass False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
            _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
            _date = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "Date", MxConstants.DATETIME_NULL)
            _crewHours = DataHelper.TryGetValueFromReader(Of Double)(reader, "CrewHours", 0)
            _crewValue = DataHelper.TryGetValueFromReader(Of Double)(reader, "CrewValue", 0)
            _supervisorHours = DataHelper.TryGetValueFromReader(Of Double)(reader, "SupervisorHours", 0)
            _netSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "NetSales", 0)
            _targetSPH = DataHelper.TryGetValueFromReader(Of Double)(reader, "TargetSPH", 0)
            _actualSPH = DataHelper.TryGetValueFromReader(Of Double)(reader, "ActualSPH", 0)
            _percentSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "PercentSales", 0)
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub
        
        ''' <summary>
        ''' The values passed here as the third argument match those Empty assigns field for field,
        ''' including String.Empty for Entity.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
            _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
            _date = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "Date", MxConstants.DATETIME_NULL)
            _crewHours = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CrewHours", 0)
            _crewValue = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CrewValue", 0)
            _supervisorHours = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SupervisorHours", 0)
            _netSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "NetSales", 0)
            _targetSPH = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TargetSPH", 0)
            _actualSPH = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ActualSPH", 0)
            _percentSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PercentSales", 0)
        End Sub

        ''' <summary>
        ''' Copies through the property setters rather than the fields, so each value that differs
        ''' from a fresh instance's default raises OnPropertyChanged. For example, a source EntityID
        ''' of 5 differs from 0 and fires "EntityID", while a CrewHours of 0 matches and fires
        ''' nothing. A Nothing source throws NullReferenceException on the first read.
        ''' </summary>
        Public Sub New(ByVal source As DailyReconciliationRS_Labour)
            Me.EntityID = source.EntityID
            Me.Entity = source.Entity
            Me.Date = source.Date
            Me.CrewHours = source.CrewHours
            Me.CrewValue = source.CrewValue
            Me.SupervisorHours = source.SupervisorHours
            Me.NetSales = source.NetSales
            Me.TargetSPH = source.TargetSPH
            Me.ActualSPH = source.ActualSPH
            Me.PercentSales = source.PercentSales
        End Sub

#Region " Enumerables "
        
#End Region
        
#Region " Properties "
        
        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                ' For value-type properties CObj boxes the value, so the Is Nothing tests are
                ' never True and the condition reduces to Not _entityID.Equals(value). Assigning
                ' the value already held does nothing: the cache stays and no event fires.
                If CObj(_entityID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing) Then
                    _entityID = value
                    ' The cache is dropped before PropertyChanged handlers run, so a handler that
                    ' reads Items sees the new value.
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property
        
        Public Overridable Property Entity() As String
            Get
                Return _entity
            End Get
            Set(ByVal value As String)
                ' For strings, the three clauses cover Nothing on either side without calling
                ' Equals on Nothing, because AndAlso binds tighter than OrElse and short-circuits.
                ' String.Equals is ordinal and case-sensitive, so changing "North" to "north"
                ' counts as a change.
                If _entity Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso Not _entity Is Nothing) Then
                    _entity = value
                    _items = Nothing
                    OnPropertyChanged("Entity")
                End If
            End Set
        End Property
        
        Public Overridable Property [Date]() As DateTime
            Get
                Return _date
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks only, so a value that differs from the stored one
                ' only in Kind is treated as unchanged and raises no event.
                If CObj(_date) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _date.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_date) Is Nothing) Then
                    _date = value
                    _items = Nothing
                    OnPropertyChanged("Date")
                End If
            End Set
        End Property
        
        Public Overridable Property CrewHours() As Double
            Get
                Return _crewHours
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN, and 0.0 as equal to -0.0. Assigning
                ' NaN twice, or flipping the sign of zero, therefore raises nothing.
                If CObj(_crewHours) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _crewHours.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_crewHours) Is Nothing) Then
                    _crewHours = value
                    _items = Nothing
                    OnPropertyChanged("CrewHours")
                End If
            End Set
        End Property
        
        Public Overridable Property CrewValue() As Double
            Get
                Return _crewValue
            End Get
            Set(ByVal value As Double)
                If CObj(_crewValue) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _crewValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_crewValue) Is Nothing) Then
                    _crewValue = value
                    _items = Nothing
                    OnPropertyChanged("CrewValue")
                End If
            End Set
        End Property
        
        Public Overridable Property SupervisorHours() As Double
            Get
                Return _supervisorHours
            End Get
            Set(ByVal value As Double)
                If CObj(_supervisorHours) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _supervisorHours.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_supervisorHours) Is Nothing) Then
                    _supervisorHours = value
                    _items = Nothing
                    OnPropertyChanged("SupervisorHours")
                End If
            End Set
        End Property
        
        Public Overridable Property NetSales() As Double
            Get
                Return _netSales
            End Get
            Set(ByVal value As Double)
                If CObj(_netSales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _netSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_netSales) Is Nothing) Then
                    _netSales = value
                    _items = Nothing
                    OnPropertyChanged("NetSales")
                End If
            End Set
        End Property
        
        Public Overridable Property TargetSPH() As Double
            Get
                Return _targetSPH
            End Get
            Set(ByVal value As Double)
                If CObj(_targetSPH) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _targetSPH.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_targetSPH) Is Nothing) Then
                    _targetSPH = value
                    _items = Nothing
                    OnPropertyChanged("TargetSPH")
                End If
            End Set
        End Property
        
        Public Overridable Property ActualSPH() As Double
            Get
                Return _actualSPH
            End Get
            Set(ByVal value As Double)
                If CObj(_actualSPH) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _actualSPH.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_actualSPH) Is Nothing) Then
                    _actualSPH = value
                    _items = Nothing
                    OnPropertyChanged("ActualSPH")
                End If
            End Set
        End Property
        
        Public Overridable Property PercentSales() As Double
            Get
                Return _percentSales
            End Get
            Set(ByVal value As Double)
                ' The same equality rule as CrewHours applies, so a PercentSales of 0.25 set again
                ' as 0.25 leaves the Items cache in place.
                If CObj(_percentSales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _percentSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_percentSales) Is Nothing) Then
                    _percentSales = value
                    _items = Nothing
                    OnPropertyChanged("PercentSales")
                End If
            End Set
        End Property
        
#End Region
        
#Region " Individual Property Variables "
        
        ''' <summary>
        ''' These initial values define the parameterless constructor's state, and the copy
        ''' constructor's change events are measured against them.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1805:DoNotInitializeUnnecessarily")> Private _entityID As Long
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1805:DoNotInitializeUnnecessarily")> Private _entity As String = Nothing
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1805:DoNotInitializeUnnecessarily")> Private _date As Date
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _crewHours As Double = 0
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _crewValue As Double = 0
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _supervisorHours As Double = 0
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _netSales As Double = 0
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _targetSPH As Double = 0
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _actualSPH As Double = 0
        
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _percentSales As Double = 0
        
#End Region
        
#Region " Items Collection "
        
        ''' <summary>
        ''' Nothing means the cache must be rebuilt. Every setter resets it when it stores a new
        ''' value.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built once and then reused until a setter clears it. The keys are the property
                ' names and the values are boxed copies of the fields. Writing into the returned
                ' dictionary never reaches the fields. A reference kept from before a setter ran
                ' keeps showing the old values, because the setter causes a new dictionary to be
                ' built. A new field needs its own key here.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("EntityID", _entityID)
                    _items.Add("Entity", _entity)
                    _items.Add("Date", _date)
                    _items.Add("CrewHours", _crewHours)
                    _items.Add("CrewValue", _crewValue)
                    _items.Add("SupervisorHours", _supervisorHours)
                    _items.Add("NetSales", _netSales)
                    _items.Add("TargetSPH", _targetSPH)
                    _items.Add("ActualSPH", _actualSPH)
                    _items.Add("PercentSales", _percentSales)
                End If
                Return _items
            End Get
        End Property
        
#End Region
        
#Region " EntityBase Properties "
        
        ''' <summary>
        ''' Created on first read and then returned to every caller. Its values are set through the
        ''' setters on a fresh instance, so EntityID moving from 0 to Long.MinValue passes the
        ''' change check.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As DailyReconciliationRS_Labour
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New DailyReconciliationRS_Labour
                    With emptyInstance
                        .EntityID = Long.MinValue
                        .Entity = String.Empty
                        .Date = MxConstants.DATETIME_NULL
                        .CrewHours = 0
                        .CrewValue = 0
                        .SupervisorHours = 0
                        .NetSales = 0
                        .TargetSPH = 0
                        .ActualSPH = 0
                        .PercentSales = 0
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        
        ''' <summary>
        ''' Shared by every caller of Empty, so a change made through one reference is seen by all
        ''' of them.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As DailyReconciliationRS_Labour
        
#End Region
        
#Region " Property Information "
        
        ''' <summary>
        ''' Returns a new collection on each call, in a fixed order. GetProperty returns Nothing for
        ''' a name with no public property, so renaming a property without updating its string here
        ''' adds Nothing to the collection. "Date" finds the [Date] property because the brackets
        ''' only escape the keyword.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim returnValue As New PropertyInfoCollection
            With GetType(DailyReconciliationRS_Labour)
                returnValue.Add(.GetProperty("EntityID"))
                returnValue.Add(.GetProperty("Entity"))
                returnValue.Add(.GetProperty("Date"))
                returnValue.Add(.GetProperty("CrewHours"))
                returnValue.Add(.GetProperty("CrewValue"))
                returnValue.Add(.GetProperty("SupervisorHours"))
                returnValue.Add(.GetProperty("NetSales"))
                returnValue.Add(.GetProperty("TargetSPH"))
                returnValue.Add(.GetProperty("ActualSPH"))
                returnValue.Add(.GetProperty("PercentSales"))
            End With
            Return returnValue
        End Function
        
        ''' <summary>
        ''' Returns the same ten properties, in the same order, as PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
        
#End Region
        
    End Class
    
End Namespace

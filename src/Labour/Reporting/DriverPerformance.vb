' Holds one row of per-driver delivery figures (runs, deliveries, late counts, time on road,
' hours, sales and tips) as an EntityBase object, and offers a list type that builds many of them.
' Instances can be filled from a DataRow, an IDataReader, an IDictionary or explicit arguments;
' each source supplies its own defaults for missing values. Every property setter changes its
' field only when the value differs, then drops the cached Items snapshot and raises a change
' notification. Read-only averages are worked out on demand from the stored counts. The list can
' read a whole result set, load a DataTable, or expose itself again as a data reader built from
' the same property list.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace Labour.Reporting

#Region "DriverPerformance"
    ''' <summary>
    ''' Marked Serializable so the whole record, including the private fields below, can be written
    ''' out by binary serialization; Items is excluded from XML output by its own attribute.
    ''' </summary>
    <Serializable()> _
    Public Class DriverPerformance
        Inherits EntityBase

        ''' <summary>
        ''' The backing fields are hidden from the debugger so only the public properties show while
        ''' stepping. Constructors write these fields directly, so no change notification fires
        ''' during construction.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Int64 = 0L
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _firstName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastName As String
        ''' <summary>
        ''' Has no initializer, so the parameterless constructor leaves it at 0, while the row,
        ''' reader and dictionary constructors and Empty fall back to Int64.MinValue when no value
        ''' is found.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _employeeID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _runs As Double = 0.0R
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _delivered As Double = 0.0R
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _late As Double = 0.0R
        ''' <summary>
        ''' Stored in minutes: HoursOnRoad divides it by 60.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _timeOnRoad As Double = 0.0R
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalHours As Double = 0.0R
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cCTips As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cashTips As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dMR As Decimal = 0D

        ''' <summary>
        ''' Average deliveries per run; for example Delivered = 12 and Runs = 4 gives 3.0. Returns 0
        ''' instead of dividing when either count is zero or negative, so a driver with no runs
        ''' never yields Infinity or NaN.
        ''' </summary>
        ReadOnly Property AvgDeliveredPerRun() As Double
            Get
                If Me.Delivered <= 0 OrElse Me.Runs <= 0 Then Return 0.0R
                Return Me.Delivered / Me.Runs
            End Get
        End Property
        ''' <summary>
        ''' Average hours on the road per run, built on HoursOnRoad; for example TimeOnRoad = 150
        ''' minutes gives 2.5 hours, and with 5 runs the result is 0.5. Returns 0 when there is no
        ''' road time or no runs.
        ''' </summary>
        ReadOnly Property AvgTimePerRun() As Double
            Get
                If Me.HoursOnRoad <= 0 OrElse Me.Runs <= 0 Then Return 0.0R
                Return Me.HoursOnRoad / Me.Runs
            End Get
        End Property
        ''' <summary>
        ''' Joins first and last name with one space. String concatenation treats a Nothing part as
        ''' empty, so a record with both names missing yields just " ".
        ''' </summary>
        ReadOnly Property DriverName() As String
            Get
                Return Me.FirstName + " " + Me.LastName
            End Get
        End Property

        ''' <summary>
        ''' Converts the minute total to hours, for example 90 becomes 1.5. Zero or negative minutes
        ''' give 0.
        ''' </summary>
        ReadOnly Property HoursOnRoad() As Double
            Get
                If Me.TimeOnRoad <= 0.0R Then Return 0.0R
                Return Me.TimeOnRoad / 60.0R
            End Get
        End Property

        ''' <summary>
        ''' Every setter in this class follows the same pattern: compare, assign, clear _items so
        ''' the next Items read rebuilds from current fields, then notify under the property's own
        ''' name. Because the notification only fires on a real change, assigning the same value
        ''' twice raises one event.
        ''' </summary>
        Overridable Public Property EntityID() As Int64
            Get
                Return Me._entityID
            End Get
            Set(ByVal Value As Int64)
                ' For value-type properties the boxed values are never Nothing, so the decision
                ' comes down to the Equals test. A Double that is already NaN counts as equal to a
                ' new NaN under Equals, so that assignment raises no event.
                If CObj(Me._entityID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Me._entityID.Equals(Value) = False OrElse _
                    CObj(Value) Is Nothing AndAlso CObj(Me._entityID) IsNot Nothing) Then
                    Me._entityID = Value
                    Me._items = Nothing
                    Me.OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Overridable Public Property EntityName() As String
            Get
                Return Me._entityName
            End Get
            Set(ByVal Value As String)
                ' AndAlso binds tighter than OrElse, so this reads as: old Nothing and new set, or
                ' new set and different, or new Nothing and old set. Equals is only reached when
                ' both strings are set, and it compares ordinally, so a change in letter case
                ' alone counts as a change.
                If Me._entityName Is Nothing AndAlso Value IsNot Nothing OrElse _
                   (Value IsNot Nothing AndAlso Me._entityName.Equals(Value) = False OrElse _
                    Value Is Nothing AndAlso Me._entityName IsNot Nothing) Then
                    Me._entityName = Value
                    Me._items = Nothing
                    Me.OnPropertyChanged("EntityName")
                End If
            End Set
        End Property

        Overridable Public Property FirstName() As String
            Get
                Return Me._firstName
            End Get
            Set(ByVal Value As String)
                If Me._firstName Is Nothing AndAlso Value IsNot Nothing OrElse _
                   (Value IsNot Nothing AndAlso Me._firstName.Equals(Value) = False OrElse _
                    Value Is Nothing AndAlso Me._firstName IsNot Nothing) Then
                    Me._firstName = Value
                    Me._items = Nothing
                    Me.OnPropertyChanged("FirstName")
                End If
            End Set
        End Property

        Overridable Public Property LastName() As String
            Get
                Return Me._lastName
            End Get
            Set(ByVal Value As String)
                If Me._lastName Is Nothing AndAlso Value IsNot Nothing OrElse _
                   (Value IsNot Nothing AndAlso Me._lastName.Equals(Value) = False OrElse _
                    Value Is Nothing AndAlso Me._lastName IsNot Nothing) Then
                    Me._lastName = Value
                    Me._items = Nothing
                    Me.OnPropertyChanged("LastName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Declared as Long, which is the same type as the Int64 used by the other identifier.
        ''' </summary>
        Overridable Public Property EmployeeID() As Long
            Get
                Return Me._employeeID
            End Get
            Set(ByVal Value As Long)
                If CObj(Me._employeeID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Me._employeeID.Equals(Value) = False OrElse _
                    CObj(Value) Is Nothing AndAlso CObj(Me._employeeID) IsNot Nothing) Then
                    Me._employeeID = Value
                    Me._items = Nothing
                    Me.OnPropertyChanged("EmployeeID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Runs, Delivered and Late are Doubles rather than integers, so fractional counts are
        ''' accepted as stored.
        ''' </summary>
        Overridable Public Property Runs() As Double
            Get
                Return Me._runs
            End Get
            Set(ByVal Value As Double)
                If CObj(Me._runs) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Me._runs.Equals(Value) = False OrElse _
                    CObj(Value) Is Nothing AndAlso CObj(Me._runs) IsNot Nothing) Then
                    Me._runs = Value
                    Me._items = Nothing
                    Me.OnPropertyChanged("Runs")
                End If
            End Set
        End Property

        Overridable Public Property Delivered() As Double
            Get
                Return Me._delivered
            End Get
            Set(ByVal Value As Double)
                If CObj(Me._delivered) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Me._delivered.Equals(Value) = False OrElse _
                    CObj(Value) Is Nothing AndAlso CObj(Me._delivered) IsNot Nothing) Then
                    Me._delivered = Value
                    Me._items = Nothing
                    Me.OnPropertyChanged("Delivered")
                End If
            End Set
        End Property

        Overridable Public Property Late() As Double
            Get
                Return Me._late
            End Get
            Set(ByVal Value As Double)
                If CObj(Me._late) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Me._late.Equals(Value) = False OrElse _
                    CObj(Value) Is Nothing AndAlso CObj(Me._late) IsNot Nothing) Then
                    Me._late = Value
                    Me._items = Nothing
                    Me.OnPropertyChanged("Late")
                End If
            End Set
        End Property

        Overridable Public Property TimeOnRoad() As Double
            Get
                Return Me._timeOnRoad
            End Get
            Set(ByVal Value As Double)
                If CObj(Me._timeOnRoad) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Me._timeOnRoad.Equals(Value) = False OrElse _
                    CObj(Value) Is Nothing AndAlso CObj(Me._timeOnRoad) IsNot Nothing) Then
                    Me._timeOnRoad = Value
                    Me._items = Nothing
                    Me.OnPropertyChanged("TimeOnRoad")
                End If
            End Set
        End Property

        Overridable Public Property TotalHours() As Double
            Get
                Return Me._totalHours
            End Get
            Set(ByVal Value As Double)
                If CObj(Me._totalHours) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Me._totalHours.Equals(Value) = False OrElse _
                    CObj(Value) Is Nothing AndAlso CObj(Me._totalHours) IsNot Nothing) Then
                    Me._totalHours = Value
                    Me._items = Nothing
                    Me.OnPropertyChanged("TotalHours")
                End If
            End Set
        End Property

        Overridable Public Property Sales() As Decimal
            Get
                Return Me._sales
            End Get
            Set(ByVal Value As Decimal)
                If CObj(Me._sales) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Me._sales.Equals(Value) = False OrElse _
                    CObj(Value) Is Nothing AndAlso CObj(Me._sales) IsNot Nothing) Then
                    Me._sales = Value
                    Me._items = Nothing
                    Me.OnPropertyChanged("Sales")
                End If
            End Set
        End Property

        Overridable Public Property CCTips() As Decimal
            Get
                Return Me._cCTips
            End Get
            Set(ByVal Value As Decimal)
                If CObj(Me._cCTips) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Me._cCTips.Equals(Value) = False OrElse _
                    CObj(Value) Is Nothing AndAlso CObj(Me._cCTips) IsNot Nothing) Then
                    Me._cCTips = Value
                    Me._items = Nothing
                    Me.OnPropertyChanged("CCTips")
                End If
            End Set
        End Property

        Overridable Public Property CashTips() As Decimal
            Get
                Return Me._cashTips
            End Get
            Set(ByVal Value As Decimal)
                If CObj(Me._cashTips) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Me._cashTips.Equals(Value) = False OrElse _
                    CObj(Value) Is Nothing AndAlso CObj(Me._cashTips) IsNot Nothing) Then
                    Me._cashTips = Value
                    Me._items = Nothing
                    Me.OnPropertyChanged("CashTips")
                End If
            End Set
        End Property

        Overridable Public Property DMR() As Decimal
            Get
                Return Me._dMR
            End Get
            Set(ByVal Value As Decimal)
                If CObj(Me._dMR) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                   (CObj(Value) IsNot Nothing AndAlso Me._dMR.Equals(Value) = False OrElse _
                    CObj(Value) Is Nothing AndAlso CObj(Me._dMR) IsNot Nothing) Then
                    Me._dMR = Value
                    Me._items = Nothing
                    Me.OnPropertyChanged("DMR")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Leaves every field at its initializer; the names stay Nothing and EmployeeID stays 0,
        ''' unlike Empty.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Copies each argument straight into its field with no checks and no change events; Items
        ''' is built lazily on first read.
        ''' </summary>
        Public Sub New( _
            ByVal entityID As Int64, _
            ByVal entityName As String, _
            ByVal firstName As String, _
            ByVal lastName As String, _
            ByVal employeeID As Int64, _
            ByVal runs As Double, _
            ByVal delivered As Double, _
            ByVal late As Double, _
            ByVal timeOnRoad As Double, _
            ByVal totalHours As Double, _
            ByVal sales As Decimal, _
            ByVal cCTips As Decimal, _
            ByVal cashTips As Decimal, _
            ByVal dMR As Decimal _
            )
            Me._entityID = entityID
            Me._entityName = entityName
            Me._firstName = firstName
            Me._lastName = lastName
            Me._employeeID = employeeID
            Me._runs = runs
            Me._delivered = delivered
            Me._late = late
            Me._timeOnRoad = timeOnRoad
            Me._totalHours = totalHours
            Me._sales = sales
            Me._cCTips = cCTips
            Me._cashTips = cashTips
            Me._dMR = dMR
        End Sub

        ''' <summary>
        ''' Creates a new DriverPerformance instance using values from the specified <see cref="DataRow"/>.
        ''' </summary>
        ''' <param name="row">The <see cref="DataRow"/> containing the values to use for initializing the new DriverPerformance instance.</param>
        Public Sub New(ByVal row As DataRow)
            ' Each column falls back to the given default when the helper can't supply a value.
            ' Strings default to Nothing here, while the dictionary constructor uses String.Empty,
            ' so code that checks names must allow for both.
            Me._entityID = DataHelper.TryGetValueFromRow(Of Int64)(row, "EntityID", 0L)
            Me._entityName = DataHelper.TryGetValueFromRow(Of String)(row, "EntityName", Nothing)
            Me._firstName = DataHelper.TryGetValueFromRow(Of String)(row, "FirstName", Nothing)
            Me._lastName = DataHelper.TryGetValueFromRow(Of String)(row, "LastName", Nothing)
            ' Int64.MinValue stands for a missing employee, which keeps it apart from a real 0.
            Me._employeeID = DataHelper.TryGetValueFromRow(Of Int64)(row, "EmployeeID", Int64.MinValue)
            Me._runs = DataHelper.TryGetValueFromRow(Of Double)(row, "Runs", 0.0R)
            Me._delivered = DataHelper.TryGetValueFromRow(Of Double)(row, "Delivered", 0.0R)
            Me._late = DataHelper.TryGetValueFromRow(Of Double)(row, "Late", 0.0R)
            Me._timeOnRoad = DataHelper.TryGetValueFromRow(Of Double)(row, "TimeOnRoad", 0.0R)
            Me._totalHours = DataHelper.TryGetValueFromRow(Of Double)(row, "TotalHours", 0.0R)
            Me._sales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sales", Decimal.Zero)
            Me._cCTips = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CCTips", Decimal.Zero)
            Me._cashTips = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CashTips", Decimal.Zero)
            Me._dMR = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DMR", Decimal.Zero)
        End Sub

        ''' <summary>
        ''' Closes the reader after taking one record, so it suits a single-row result; use the list
        ''' type for several rows.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads the reader's current record only and never calls Read, so the caller must have
        ''' advanced the reader onto a row first. Pass False for closeAfterRead when more rows
        ''' follow, as DriverPerformanceList does.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Me._entityID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityID", 0L)
            Me._entityName = DataHelper.TryGetValueFromReader(Of String)(reader, "EntityName", Nothing)
            Me._firstName = DataHelper.TryGetValueFromReader(Of String)(reader, "FirstName", Nothing)
            Me._lastName = DataHelper.TryGetValueFromReader(Of String)(reader, "LastName", Nothing)
            Me._employeeID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EmployeeID", Int64.MinValue)
            Me._runs = DataHelper.TryGetValueFromReader(Of Double)(reader, "Runs", 0.0R)
            Me._delivered = DataHelper.TryGetValueFromReader(Of Double)(reader, "Delivered", 0.0R)
            Me._late = DataHelper.TryGetValueFromReader(Of Double)(reader, "Late", 0.0R)
            Me._timeOnRoad = DataHelper.TryGetValueFromReader(Of Double)(reader, "TimeOnRoad", 0.0R)
            Me._totalHours = DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalHours", 0.0R)
            Me._sales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Sales", Decimal.Zero)
            Me._cCTips = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CCTips", Decimal.Zero)
            Me._cashTips = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CashTips", Decimal.Zero)
            Me._dMR = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "DMR", Decimal.Zero)

            ' The close runs only after every field has been read; if a read throws, the reader is
            ' left open for the caller to handle.
            If closeAfterRead Then reader.Close()
        End Sub

#Region "IDictionary constructor"
        ''' <summary>
        ''' Missing keys fall back to the defaults given; here text fields default to String.Empty
        ''' rather than Nothing, matching Empty.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me._entityID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", 0L)
            Me._entityName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
            Me._firstName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FirstName", String.Empty)
            Me._lastName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LastName", String.Empty)
            Me._employeeID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EmployeeID", Int64.MinValue)
            Me._runs = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Runs", 0.0R)
            Me._delivered = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Delivered", 0.0R)
            Me._late = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Late", 0.0R)
            Me._timeOnRoad = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TimeOnRoad", 0.0R)
            Me._totalHours = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalHours", 0.0R)
            Me._sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales", Decimal.Zero)
            Me._cCTips = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CCTips", Decimal.Zero)
            Me._cashTips = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashTips", Decimal.Zero)
            Me._dMR = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DMR", Decimal.Zero)

        End Sub
#End Region

        ''' <summary>
        ''' Cached name-to-value snapshot behind Items. It is Nothing until first read and is reset
        ''' by every setter that changes a value.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#Region "Items"
        ''' <summary>
        ''' Builds the snapshot once and reuses it until a setter clears it. Numeric values are
        ''' boxed copies, so writing to the dictionary does not change the fields, and a later
        ''' setter call replaces the whole dictionary rather than updating it. Keys use the same
        ''' names as the properties and data columns.
        ''' </summary>
        <XmlIgnore()>
        Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
            Get
                If Me._items Is Nothing Then
                    Me._items = New Dictionary(Of String, Object)
                    Me._items.Add("EntityID", Me._entityID)
                    Me._items.Add("EntityName", Me._entityName)
                    Me._items.Add("FirstName", Me._firstName)
                    Me._items.Add("LastName", Me._lastName)
                    Me._items.Add("EmployeeID", Me._employeeID)
                    Me._items.Add("Runs", Me._runs)
                    Me._items.Add("Delivered", Me._delivered)
                    Me._items.Add("Late", Me._late)
                    Me._items.Add("TimeOnRoad", Me._timeOnRoad)
                    Me._items.Add("TotalHours", Me._totalHours)
                    Me._items.Add("Sales", Me._sales)
                    Me._items.Add("CCTips", Me._cCTips)
                    Me._items.Add("CashTips", Me._cashTips)
                    Me._items.Add("DMR", Me._dMR)
                End If
                Return _items
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Lazily created shared instance behind Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DriverPerformance
        ''' <summary>
        ''' Returns the same instance on every call after the first, so any change made through it
        ''' is seen by every later caller. It is built through the public setters, so change events
        ''' fire once while it is being set up.
        ''' </summary>
        Public Shared ReadOnly Property Empty As DriverPerformance
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New DriverPerformance()
                    With emptyInstance
                        .EntityID = 0
                        .EntityName = String.Empty
                        .FirstName = String.Empty
                        .LastName = String.Empty
                        ' Matches the fallback used by the data constructors for a missing
                        ' employee.
                        .EmployeeID = Int64.MinValue
                        .Runs = 0.0R
                        .Delivered = 0.0R
                        .Late = 0.0R
                        .TimeOnRoad = 0.0R
                        .TotalHours = 0.0R
                        .Sales = Decimal.Zero
                        .CCTips = Decimal.Zero
                        .CashTips = Decimal.Zero
                        .DMR = Decimal.Zero
                    End With
                    _empty = emptyInstance
                End If
                Return DriverPerformance._empty
            End Get
        End Property

        ''' <summary>
        ''' Returns the reflected PropertyInfo of the fourteen stored properties in a fixed order;
        ''' the computed averages, HoursOnRoad and DriverName are left out. A new collection is
        ''' built on each call. GetProperty returns Nothing for a name with no public property, so a
        ''' renamed property must be renamed here too.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim mxPic As PropertyInfoCollection = New PropertyInfoCollection()
            Dim itemType As Type = GetType(DriverPerformance)
            mxPic.Add(itemType.GetProperty("EntityID"))
            mxPic.Add(itemType.GetProperty("EntityName"))
            mxPic.Add(itemType.GetProperty("FirstName"))
            mxPic.Add(itemType.GetProperty("LastName"))
            mxPic.Add(itemType.GetProperty("EmployeeID"))
            mxPic.Add(itemType.GetProperty("Runs"))
            mxPic.Add(itemType.GetProperty("Delivered"))
            mxPic.Add(itemType.GetProperty("Late"))
            mxPic.Add(itemType.GetProperty("TimeOnRoad"))
            mxPic.Add(itemType.GetProperty("TotalHours"))
            mxPic.Add(itemType.GetProperty("Sales"))
            mxPic.Add(itemType.GetProperty("CCTips"))
            mxPic.Add(itemType.GetProperty("CashTips"))
            mxPic.Add(itemType.GetProperty("DMR"))
            Return mxPic
        End Function

        ''' <summary>
        ''' Reader column layout is the same as PropertyInformation; CreateReader relies on this to
        ''' expose the list's columns.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return DriverPerformance.PropertyInformation
        End Function

    End Class
#End Region

#Region "DriverPerformanceList"
    ''' <summary>
    ''' A List of DriverPerformance with constructors that load whole result sets and helpers for
    ''' use where EntityBase items or a data reader are expected.
    ''' </summary>
    <Serializable()> _
    Public Class DriverPerformanceList
        Inherits System.Collections.Generic.List(Of DriverPerformance)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Copies the references from the given sequence; the items themselves are shared, not
        ''' cloned.
        ''' </summary>
        Public Sub New(ByVal collection As IEnumerable(Of DriverPerformance))
            MyBase.New(collection)
        End Sub

        ''' <summary>
        ''' Reads every remaining row and then closes the reader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Calls Read before each record, so rows the caller already consumed are skipped. Each row
        ''' is built with closeAfterRead False so the loop can go on. The Finally block closes the
        ''' reader on both normal exit and exception when asked, and checks IsClosed first so an
        ''' already closed reader is not closed again.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read
                    Me.Add(New DriverPerformance(reader, False))
                End While
            Finally
                If reader.IsClosed = False AndAlso closeAfterRead Then reader.Close()
            End Try
        End Sub

        ''' <summary>
        ''' Builds one item per row in table order. The DataRow constructor applies its own defaults
        ''' for missing values, so an empty table gives an empty list.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Me.Add(New DriverPerformance(row))
            Next row
        End Sub

        ''' <summary>
        ''' Copies the current items into a new EntityBase list through an array. Later adds or
        ''' removes on either list do not affect the other, though both hold the same objects.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        ''' <summary>
        ''' Wraps this live list as a data reader whose columns follow ReaderPropertyInformation, so
        ''' items can be handed to code that consumes IDataReader-style data.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of DriverPerformance)
            Return New MxBusinessObjectDataReader(Of DriverPerformance)(Me, DriverPerformance.ReaderPropertyInformation())
        End Function

    End Class
#End Region

End Namespace

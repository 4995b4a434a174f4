' Holds the values of one float movement: identifiers, amounts, people's names, timestamps and two
' custom numbers. An instance is filled from the current row of an IDataReader, from a dictionary
' of column values, or from explicit arguments, and each of these writes the fields directly.
' After construction, each property setter ignores a value equal to the stored one; otherwise it
' stores the value, drops the cached Items dictionary and raises a property change. Items rebuilds
' that dictionary on the next read, so it always reflects the latest setter values. Empty hands
' out one shared instance filled with MinValue-style defaults, and PropertyInformation lists the
' same properties by reflection for FloatMovementList.CreateReader.
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

''' <summary>
''' Business object for a float movement
''' </summary>
<Serializable()> _
Public Class FloatMovement
    Inherits ValidatableEntityBase

#Region "declarations"
    ''' <summary>
    ''' Backing field for the primary key; when the row has no FloatMovementID, the reader and
    ''' dictionary constructors pass Integer.MinValue as the default instead of 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _floatMovementID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _floatMovementTypeID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeTimestamp As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _amount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _expectedAmount As Decimal
    ''' <summary>
    ''' Backing field only; the class never derives it from Amount or any other field, so whoever
    ''' sets Amount must also keep this value consistent.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _runningTotal As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _managerID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _teamMemberID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _witnessName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _variance As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _referenceID As Long
    ''' <summary>
    ''' Held as Long although FloatMovementID itself is Integer; the reader and dictionary
    ''' constructors pass Long.MinValue as the default.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _floatMovementSummaryID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _syncId As Guid
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _managerFirstName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _managerLastName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _teamMemberFirstName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _teamMemberLastName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _floatMovementDate As DateTime
    ''' <summary>
    ''' Double rather than Decimal, so the setter's Equals check follows Double rules (see Custom1).
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _custom1 As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _custom2 As Double
    ''' <summary>
    ''' The only Nullable field: when deletion data is missing it stays Nothing instead of taking a
    ''' MinValue sentinel like the other identifiers.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _deletedByID As Nullable(Of Long)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _deletedByFirstName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _deletedByLastName As String
    ''' <summary>
    ''' Lazily created shared instance behind Empty; every caller of Empty gets this same object.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As FloatMovement
    ''' <summary>
    ''' Cache for Items; every setter resets it to Nothing, and the constructors leave it Nothing,
    ''' so the first read of Items always builds it from current field values.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "properties"
    ''' <summary>
    ''' PK of this object type, FloatMovementID, as declared in the database
    ''' </summary>
    Public Overridable Property FloatMovementID() As Integer
        Get
            Return _floatMovementID
        End Get
        Set(ByVal value As Integer)
            ' AndAlso binds tighter than OrElse, so this reads (both Nothing) OrElse (stored not
            ' Nothing and Equals). For an Integer, CObj boxes the value and is never Nothing, so
            ' the test reduces to _floatMovementID.Equals(value): setting 5 over 5 returns early
            ' with no event, while 5 over 6 stores the value, clears the cache and notifies.
            If CObj(_floatMovementID) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_floatMovementID) IsNot Nothing AndAlso _floatMovementID.Equals(value) Then
                Return
            Else
                _floatMovementID = value
                ' The cache is cleared before PropertyChanged is raised. A handler that reads
                ' Items during the event gets the new value.
                _items = Nothing
                ' Raised only on a real change, so handlers never see an event for a value that
                ' stayed the same.
                OnPropertyChanged("FloatMovementID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' EntityID
    ''' </summary>
    Public Overridable Property EntityID() As Integer
        Get
            Return _entityID
        End Get
        Set(ByVal value As Integer)
            ' Same pattern as FloatMovementID; an identical EntityID leaves the cached Items in
            ' place and raises nothing.
            If CObj(_entityID) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_entityID) IsNot Nothing AndAlso _entityID.Equals(value) Then
                Return
            Else
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' FloatMovementTypeID
    ''' </summary>
    Public Overridable Property FloatMovementTypeID() As Short
        Get
            Return _floatMovementTypeID
        End Get
        Set(ByVal value As Short)
            If CObj(_floatMovementTypeID) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_floatMovementTypeID) IsNot Nothing AndAlso _floatMovementTypeID.Equals(value) Then
                Return
            Else
                _floatMovementTypeID = value
                _items = Nothing
                OnPropertyChanged("FloatMovementTypeID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' StoreTimestamp
    ''' </summary>
    Public Overridable Property StoreTimestamp() As DateTime
        Get
            Return _storeTimestamp
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.Equals compares ticks only, so assigning the same moment with a different
            ' DateTimeKind counts as no change and raises no event.
            If CObj(_storeTimestamp) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_storeTimestamp) IsNot Nothing AndAlso _storeTimestamp.Equals(value) Then
                Return
            Else
                _storeTimestamp = value
                _items = Nothing
                OnPropertyChanged("StoreTimestamp")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Amount
    ''' </summary>
    Public Overridable Property Amount() As Decimal
        Get
            Return _amount
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numerically, so setting 1.00 over a stored 1.0 returns early
            ' and keeps the old scale.
            If CObj(_amount) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_amount) IsNot Nothing AndAlso _amount.Equals(value) Then
                Return
            Else
                _amount = value
                _items = Nothing
                OnPropertyChanged("Amount")
            End If
        End Set
    End Property
    ''' <summary>
    ''' ExpectedAmount
    ''' </summary>
    Public Overridable Property ExpectedAmount() As Decimal
        Get
            Return _expectedAmount
        End Get
        Set(ByVal value As Decimal)
            If CObj(_expectedAmount) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_expectedAmount) IsNot Nothing AndAlso _expectedAmount.Equals(value) Then
                Return
            Else
                _expectedAmount = value
                _items = Nothing
                OnPropertyChanged("ExpectedAmount")
            End If
        End Set
    End Property
    ''' <summary>
    ''' RunningTotal
    ''' </summary>
    Public Overridable Property RunningTotal() As Decimal
        Get
            Return _runningTotal
        End Get
        Set(ByVal value As Decimal)
            ' Only this field changes; assigning RunningTotal never updates Amount or Variance,
            ' and the other way round.
            If CObj(_runningTotal) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_runningTotal) IsNot Nothing AndAlso _runningTotal.Equals(value) Then
                Return
            Else
                _runningTotal = value
                _items = Nothing
                OnPropertyChanged("RunningTotal")
            End If
        End Set
    End Property
    ''' <summary>
    ''' ManagerID
    ''' </summary>
    Public Overridable Property ManagerID() As Long
        Get
            Return _managerID
        End Get
        Set(ByVal value As Long)
            If CObj(_managerID) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_managerID) IsNot Nothing AndAlso _managerID.Equals(value) Then
                Return
            Else
                _managerID = value
                _items = Nothing
                OnPropertyChanged("ManagerID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' TeamMemberID
    ''' </summary>
    Public Overridable Property TeamMemberID() As Long
        Get
            Return _teamMemberID
        End Get
        Set(ByVal value As Long)
            If CObj(_teamMemberID) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_teamMemberID) IsNot Nothing AndAlso _teamMemberID.Equals(value) Then
                Return
            Else
                _teamMemberID = value
                _items = Nothing
                OnPropertyChanged("TeamMemberID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' WitnessName
    ''' </summary>
    Public Overridable Property WitnessName() As String
        Get
            Return _witnessName
        End Get
        Set(ByVal value As String)
            ' String.Equals here is ordinal and case-sensitive: "smith" over "Smith" raises a
            ' change, Nothing over Nothing does not, and String.Empty over Nothing does, because
            ' the stored value is Nothing and the second clause is skipped.
            If _witnessName Is Nothing AndAlso value Is Nothing OrElse _witnessName IsNot Nothing AndAlso _witnessName.Equals(value) Then
                Return
            Else
                _witnessName = value
                _items = Nothing
                OnPropertyChanged("WitnessName")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Variance
    ''' </summary>
    Public Overridable Property Variance() As Decimal
        Get
            Return _variance
        End Get
        Set(ByVal value As Decimal)
            ' Same numeric Decimal comparison as Amount; there is no check tying Variance to
            ' Amount and ExpectedAmount.
            If CObj(_variance) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_variance) IsNot Nothing AndAlso _variance.Equals(value) Then
                Return
            Else
                _variance = value
                _items = Nothing
                OnPropertyChanged("Variance")
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReferenceID
    ''' </summary>
    Public Overridable Property ReferenceID() As Long
        Get
            Return _referenceID
        End Get
        Set(ByVal value As Long)
            If CObj(_referenceID) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_referenceID) IsNot Nothing AndAlso _referenceID.Equals(value) Then
                Return
            Else
                _referenceID = value
                _items = Nothing
                OnPropertyChanged("ReferenceID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' FloatMovementSummaryID
    ''' </summary>
    Public Overridable Property FloatMovementSummaryID() As Long
        Get
            Return _floatMovementSummaryID
        End Get
        Set(ByVal value As Long)
            If CObj(_floatMovementSummaryID) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_floatMovementSummaryID) IsNot Nothing AndAlso _floatMovementSummaryID.Equals(value) Then
                Return
            Else
                _floatMovementSummaryID = value
                _items = Nothing
                OnPropertyChanged("FloatMovementSummaryID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' SyncId
    ''' </summary>
    Public Overridable Property SyncId() As Guid
        Get
            Return _syncId
        End Get
        Set(ByVal value As Guid)
            ' A new instance holds Guid.Empty, and assigning Nothing to a Guid yields Guid.Empty,
            ' so setting SyncId = Nothing on a fresh object returns early.
            If CObj(_syncId) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_syncId) IsNot Nothing AndAlso _syncId.Equals(value) Then
                Return
            Else
                _syncId = value
                _items = Nothing
                OnPropertyChanged("SyncId")
            End If
        End Set
    End Property
    ''' <summary>
    ''' ManagerFirstName
    ''' </summary>
    Public Overridable Property ManagerFirstName() As String
        Get
            Return _managerFirstName
        End Get
        Set(ByVal value As String)
            ' Same string rules as WitnessName; ManagerName reads this value directly, so its
            ' result changes as soon as this setter stores a new value.
            If _managerFirstName Is Nothing AndAlso value Is Nothing OrElse _managerFirstName IsNot Nothing AndAlso _managerFirstName.Equals(value) Then
                Return
            Else
                _managerFirstName = value
                _items = Nothing
                OnPropertyChanged("ManagerFirstName")
            End If
        End Set
    End Property
    ''' <summary>
    ''' ManagerLastName
    ''' </summary>
    Public Overridable Property ManagerLastName() As String
        Get
            Return _managerLastName
        End Get
        Set(ByVal value As String)
            If _managerLastName Is Nothing AndAlso value Is Nothing OrElse _managerLastName IsNot Nothing AndAlso _managerLastName.Equals(value) Then
                Return
            Else
                _managerLastName = value
                _items = Nothing
                OnPropertyChanged("ManagerLastName")
            End If
        End Set
    End Property
    ''' <summary>
    ''' TeamMemberFirstName
    ''' </summary>
    Public Overridable Property TeamMemberFirstName() As String
        Get
            Return _teamMemberFirstName
        End Get
        Set(ByVal value As String)
            If _teamMemberFirstName Is Nothing AndAlso value Is Nothing OrElse _teamMemberFirstName IsNot Nothing AndAlso _teamMemberFirstName.Equals(value) Then
                Return
            Else
                _teamMemberFirstName = value
                _items = Nothing
                OnPropertyChanged("TeamMemberFirstName")
            End If
        End Set
    End Property
    ''' <summary>
    ''' TeamMemberLastName
    ''' </summary>
    Public Overridable Property TeamMemberLastName() As String
        Get
            Return _teamMemberLastName
        End Get
        Set(ByVal value As String)
            If _teamMemberLastName Is Nothing AndAlso value Is Nothing OrElse _teamMemberLastName IsNot Nothing AndAlso _teamMemberLastName.Equals(value) Then
                Return
            Else
                _teamMemberLastName = value
                _items = Nothing
                OnPropertyChanged("TeamMemberLastName")
            End If
        End Set
    End Property
    ''' <summary>
    ''' FloatMovementDate
    ''' </summary>
    Public Overridable Property FloatMovementDate() As DateTime
        Get
            Return _floatMovementDate
        End Get
        Set(ByVal value As DateTime)
            ' Same ticks-only comparison as StoreTimestamp.
            If CObj(_floatMovementDate) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_floatMovementDate) IsNot Nothing AndAlso _floatMovementDate.Equals(value) Then
                Return
            Else
                _floatMovementDate = value
                _items = Nothing
                OnPropertyChanged("FloatMovementDate")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Custom1
    ''' </summary>
    Public Overridable Property Custom1() As Double
        Get
            Return _custom1
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so assigning NaN
            ' twice raises only one change and switching the zero's sign raises none.
            If CObj(_custom1) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_custom1) IsNot Nothing AndAlso _custom1.Equals(value) Then
                Return
            Else
                _custom1 = value
                _items = Nothing
                OnPropertyChanged("Custom1")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Custom2
    ''' </summary>
    Public Overridable Property Custom2() As Double
        Get
            Return _custom2
        End Get
        Set(ByVal value As Double)
            If CObj(_custom2) Is Nothing AndAlso CObj(value) Is Nothing OrElse CObj(_custom2) IsNot Nothing AndAlso _custom2.Equals(value) Then
                Return
            Else
                _custom2 = value
                _items = Nothing
                OnPropertyChanged("Custom2")
            End If
        End Set
    End Property
    ''' <summary>
    ''' DeletedByID
    ''' </summary>
    Public Overridable Property DeletedByID() As Nullable(Of Long)
        Get
            Return _deletedByID
        End Get
        Set(ByVal value As Nullable(Of Long))
            ' For a Nullable, Is Nothing tests for no value: Nothing over 7 falls through and
            ' stores Nothing, 7 over Nothing also stores, and 7 over 7 returns early through
            ' Nullable.Equals.
            If _deletedByID Is Nothing AndAlso value Is Nothing OrElse _deletedByID IsNot Nothing AndAlso _deletedByID.Equals(value) Then
                Return
            Else
                _deletedByID = value
                _items = Nothing
                OnPropertyChanged("DeletedByID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' DeletedByFirstName
    ''' </summary>
    Public Overridable Property DeletedByFirstName() As String
        Get
            Return _deletedByFirstName
        End Get
        Set(ByVal value As String)
            ' Same string rules as WitnessName; DeletedByFirstName is not checked against
            ' DeletedByID, so either can be set alone.
            If _deletedByFirstName Is Nothing AndAlso value Is Nothing OrElse _deletedByFirstName IsNot Nothing AndAlso _deletedByFirstName.Equals(value) Then
                Return
            Else
                _deletedByFirstName = value
                _items = Nothing
                OnPropertyChanged("DeletedByFirstName")
            End If
        End Set
    End Property
    ''' <summary>
    ''' DeletedByLastName
    ''' </summary>
    Public Overridable Property DeletedByLastName() As String
        Get
            Return _deletedByLastName
        End Get
        Set(ByVal value As String)
            If _deletedByLastName Is Nothing AndAlso value Is Nothing OrElse _deletedByLastName IsNot Nothing AndAlso _deletedByLastName.Equals(value) Then
                Return
            Else
                _deletedByLastName = value
                _items = Nothing
                OnPropertyChanged("DeletedByLastName")
            End If
        End Set
    End Property

#End Region

#Region "constructors"
    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Sub New()
        ' Leaves every field at its language default (0, Nothing, Guid.Empty), not at the MinValue
        ' values Empty uses.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Create a new FloatMovement object with the given property values
    ''' </summary>
    Sub New(floatMovementID As Integer, entityID As Integer, floatMovementTypeID As Short, storeTimestamp As DateTime, amount As Decimal, expectedAmount As Decimal, runningTotal As Decimal, managerID As Long, teamMemberID As Long, witnessName As String, variance As Decimal, referenceID As Long, floatMovementSummaryID As Long, syncId As Guid, managerFirstName As String, managerLastName As String, teamMemberFirstName As String, teamMemberLastName As String, floatMovementDate As DateTime, custom1 As Double, custom2 As Double, deletedByID As Nullable(Of Long), deletedByFirstName As String, deletedByLastName As String)
        ' The fields are assigned directly and no setter runs, so no change events fire here and
        ' the Nothing and MinValue arguments are kept as passed.
        _floatMovementID = floatMovementID
        _entityID = entityID
        _floatMovementTypeID = floatMovementTypeID
        _storeTimestamp = storeTimestamp
        _amount = amount
        _expectedAmount = expectedAmount
        _runningTotal = runningTotal
        _managerID = managerID
        _teamMemberID = teamMemberID
        _witnessName = witnessName
        _variance = variance
        _referenceID = referenceID
        _floatMovementSummaryID = floatMovementSummaryID
        _syncId = syncId
        _managerFirstName = managerFirstName
        _managerLastName = managerLastName
        _teamMemberFirstName = teamMemberFirstName
        _teamMemberLastName = teamMemberLastName
        _floatMovementDate = floatMovementDate
        _custom1 = custom1
        _custom2 = custom2
        ' Passing Nothing keeps DeletedByID without a value.
        _deletedByID = deletedByID
        _deletedByFirstName = deletedByFirstName
        _deletedByLastName = deletedByLastName
    End Sub

    ''' <summary>
    ''' Create a new FloatMovement object with property values from the current row of a data reader
    ''' </summary>
    ''' <param name="reader">datareader to read from</param>
    Sub New(ByVal reader As IDataReader)
        ' Closes the reader after this single row, so only use this overload when one record is
        ' wanted; FloatMovementList calls the two-argument form with False so it can keep reading.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Create a new FloatMovement object with property values from the current row of a data reader
    ''' </summary>
    ''' <param name="reader">The datareader to read from</param>
    ''' <param name="closeAfterRead">Close reader after reading the first record</param>
    Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Does not call reader.Read, so the caller must already have moved the reader onto a row;
        ' each column is looked up by name, with the MinValue of the field type as the default
        ' argument.
        _floatMovementID = DataHelper.TryGetValueFromReader(reader, "FloatMovementID", Integer.MinValue)
        _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Integer.MinValue)
        _floatMovementTypeID = DataHelper.TryGetValueFromReader(reader, "FloatMovementTypeID", Short.MinValue)
        ' DateTime fields take MxConstants.DATETIME_NULL as their default, the same value Empty
        ' assigns.
        _storeTimestamp = DataHelper.TryGetValueFromReader(reader, "StoreTimestamp", CType(MxConstants.DATETIME_NULL, DateTime))
        _amount = DataHelper.TryGetValueFromReader(reader, "Amount", Decimal.MinValue)
        _expectedAmount = DataHelper.TryGetValueFromReader(reader, "ExpectedAmount", Decimal.MinValue)
        _runningTotal = DataHelper.TryGetValueFromReader(reader, "RunningTotal", Decimal.MinValue)
        _managerID = DataHelper.TryGetValueFromReader(reader, "ManagerID", Long.MinValue)
        _teamMemberID = DataHelper.TryGetValueFromReader(reader, "TeamMemberID", Long.MinValue)
        ' String defaults here are Nothing, whereas the dictionary constructor and Empty use
        ' String.Empty, so a reader-built object and one from a dictionary can differ in Items for
        ' the same missing name.
        _witnessName = DataHelper.TryGetValueFromReader(reader, "WitnessName", CType(Nothing, String))
        _variance = DataHelper.TryGetValueFromReader(reader, "Variance", Decimal.MinValue)
        _referenceID = DataHelper.TryGetValueFromReader(reader, "ReferenceID", Long.MinValue)
        _floatMovementSummaryID = DataHelper.TryGetValueFromReader(reader, "FloatMovementSummaryID", Long.MinValue)
        ' CType(Nothing, Guid) is Guid.Empty, the same value Empty ends up with.
        _syncId = DataHelper.TryGetValueFromReader(reader, "SyncId", CType(Nothing, Guid))
        _managerFirstName = DataHelper.TryGetValueFromReader(reader, "ManagerFirstName", CType(Nothing, String))
        _managerLastName = DataHelper.TryGetValueFromReader(reader, "ManagerLastName", CType(Nothing, String))
        _teamMemberFirstName = DataHelper.TryGetValueFromReader(reader, "TeamMemberFirstName", CType(Nothing, String))
        _teamMemberLastName = DataHelper.TryGetValueFromReader(reader, "TeamMemberLastName", CType(Nothing, String))
        _floatMovementDate = DataHelper.TryGetValueFromReader(reader, "FloatMovementDate", CType(MxConstants.DATETIME_NULL, DateTime))
        _custom1 = DataHelper.TryGetValueFromReader(reader, "Custom1", Double.MinValue)
        _custom2 = DataHelper.TryGetValueFromReader(reader, "Custom2", Double.MinValue)
        ' The default is a Nullable without a value, so DeletedByID stays distinguishable from any
        ' real identifier.
        _deletedByID = DataHelper.TryGetValueFromReader(reader, "DeletedByID", CType(Nothing, Nullable(Of Long)))
        _deletedByFirstName = DataHelper.TryGetValueFromReader(reader, "DeletedByFirstName", CType(Nothing, String))
        _deletedByLastName = DataHelper.TryGetValueFromReader(reader, "DeletedByLastName", CType(Nothing, String))
        ' Runs only after every field is assigned; the reader is closed without checking IsClosed
        ' first.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Create a new FloatMovement object with column values from a hashtable or dictionary
    ''' </summary>
    ''' <param name="dictionary">The dictionary to read from</param>
    ''' <remarks>
    ''' The dictionary can be a hashtable or generic dictionary containing keys (values array column references) and values from a query.  The most
    ''' common use of this type of constructor is to create collections of data from joined tables.  When column naming conflicts occur in the underlying
    ''' query, qualifier columns properties can be created by specifying the "new_column_name = original_column_name" aliases in the "select" portion of
    ''' the query.  Also any column without an associated property in this class will be ignored.
    ''' </remarks>
    Sub New(ByVal dictionary As IDictionary)
        ' Reads by key name, with the same MinValue defaults as the reader constructor; the
        ' dictionary is only read, never changed.
        _floatMovementID = DataHelper.TryGetValueFromDictionary(dictionary, "FloatMovementID", Integer.MinValue)
        _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Integer.MinValue)
        _floatMovementTypeID = DataHelper.TryGetValueFromDictionary(dictionary, "FloatMovementTypeID", Short.MinValue)
        _storeTimestamp = DataHelper.TryGetValueFromDictionary(dictionary, "StoreTimestamp", CType(MxConstants.DATETIME_NULL, DateTime))
        _amount = DataHelper.TryGetValueFromDictionary(dictionary, "Amount", Decimal.MinValue)
        _expectedAmount = DataHelper.TryGetValueFromDictionary(dictionary, "ExpectedAmount", Decimal.MinValue)
        _runningTotal = DataHelper.TryGetValueFromDictionary(dictionary, "RunningTotal", Decimal.MinValue)
        _managerID = DataHelper.TryGetValueFromDictionary(dictionary, "ManagerID", Long.MinValue)
        _teamMemberID = DataHelper.TryGetValueFromDictionary(dictionary, "TeamMemberID", Long.MinValue)
        ' String.Empty default, matching Empty rather than the reader constructor's Nothing.
        _witnessName = DataHelper.TryGetValueFromDictionary(dictionary, "WitnessName", CType(String.Empty, String))
        _variance = DataHelper.TryGetValueFromDictionary(dictionary, "Variance", Decimal.MinValue)
        _referenceID = DataHelper.TryGetValueFromDictionary(dictionary, "ReferenceID", Long.MinValue)
        _floatMovementSummaryID = DataHelper.TryGetValueFromDictionary(dictionary, "FloatMovementSummaryID", Long.MinValue)
        _syncId = DataHelper.TryGetValueFromDictionary(dictionary, "SyncId", CType(Nothing, Guid))
        _managerFirstName = DataHelper.TryGetValueFromDictionary(dictionary, "ManagerFirstName", CType(String.Empty, String))
        _managerLastName = DataHelper.TryGetValueFromDictionary(dictionary, "ManagerLastName", CType(String.Empty, String))
        _teamMemberFirstName = DataHelper.TryGetValueFromDictionary(dictionary, "TeamMemberFirstName", CType(String.Empty, String))
        _teamMemberLastName = DataHelper.TryGetValueFromDictionary(dictionary, "TeamMemberLastName", CType(String.Empty, String))
        _floatMovementDate = DataHelper.TryGetValueFromDictionary(dictionary, "FloatMovementDate", CType(MxConstants.DATETIME_NULL, DateTime))
        _custom1 = DataHelper.TryGetValueFromDictionary(dictionary, "Custom1", Double.MinValue)
        _custom2 = DataHelper.TryGetValueFromDictionary(dictionary, "Custom2", Double.MinValue)
        ' Like the reader constructor, a missing DeletedByID stays without a value.
        _deletedByID = DataHelper.TryGetValueFromDictionary(dictionary, "DeletedByID", CType(Nothing, Nullable(Of Long)))
        _deletedByFirstName = DataHelper.TryGetValueFromDictionary(dictionary, "DeletedByFirstName", CType(String.Empty, String))
        _deletedByLastName = DataHelper.TryGetValueFromDictionary(dictionary, "DeletedByLastName", CType(String.Empty, String))
    End Sub
#End Region

#Region "methods"
    ''' <summary>
    ''' Returns the unique items in this class in a dictionary, primarily for comparing instances of items in collections
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built only when the cache is Nothing, that is on the first read after construction
            ' or after any setter stored a new value.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys match the property names and follow the same order as the constructors and
                ' PropertyInformation; a field added to the class needs an entry here too, or
                ' comparisons through Items will ignore it.
                _items.Add("FloatMovementID", _floatMovementID)
                _items.Add("EntityID", _entityID)
                _items.Add("FloatMovementTypeID", _floatMovementTypeID)
                _items.Add("StoreTimestamp", _storeTimestamp)
                _items.Add("Amount", _amount)
                _items.Add("ExpectedAmount", _expectedAmount)
                _items.Add("RunningTotal", _runningTotal)
                _items.Add("ManagerID", _managerID)
                _items.Add("TeamMemberID", _teamMemberID)
                _items.Add("WitnessName", _witnessName)
                _items.Add("Variance", _variance)
                _items.Add("ReferenceID", _referenceID)
                _items.Add("FloatMovementSummaryID", _floatMovementSummaryID)
                _items.Add("SyncId", _syncId)
                _items.Add("ManagerFirstName", _managerFirstName)
                _items.Add("ManagerLastName", _managerLastName)
                _items.Add("TeamMemberFirstName", _teamMemberFirstName)
                _items.Add("TeamMemberLastName", _teamMemberLastName)
                _items.Add("FloatMovementDate", _floatMovementDate)
                _items.Add("Custom1", _custom1)
                _items.Add("Custom2", _custom2)
                ' A Nullable without a value is boxed as Nothing, so this entry holds Nothing
                ' rather than a sentinel.
                _items.Add("DeletedByID", _deletedByID)
                _items.Add("DeletedByFirstName", _deletedByFirstName)
                _items.Add("DeletedByLastName", _deletedByLastName)
            End If
            ' The same dictionary object is returned on every read until a setter clears it, so
            ' anything a caller adds to or removes from it also changes the next reader's
            ' comparison.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Return empty object
    ''' </summary>
    Public Shared ReadOnly Property Empty() As FloatMovement
        Get
            ' Built once per process on first use and then reused.
            If _empty Is Nothing Then
                ' Filled through the setters rather than the fields, so each assignment that
                ' differs from the new object's default raises a change on this instance.
                Dim emptyInstance As New FloatMovement()
                With emptyInstance
                    ' Integer.MinValue differs from the default 0, so this setter stores the value
                    ' and raises FloatMovementID.
                    .FloatMovementID = Integer.MinValue
                    .EntityID = Integer.MinValue
                    .FloatMovementTypeID = Short.MinValue
                    .StoreTimestamp = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .Amount = Decimal.MinValue
                    .ExpectedAmount = Decimal.MinValue
                    .RunningTotal = Decimal.MinValue
                    .ManagerID = Long.MinValue
                    .TeamMemberID = Long.MinValue
                    .WitnessName = String.Empty
                    .Variance = Decimal.MinValue
                    .ReferenceID = Long.MinValue
                    .FloatMovementSummaryID = Long.MinValue
                    ' Equal to the default Guid.Empty, so the setter returns early with no event.
                    .SyncId = Nothing
                    .ManagerFirstName = String.Empty
                    .ManagerLastName = String.Empty
                    .TeamMemberFirstName = String.Empty
                    .TeamMemberLastName = String.Empty
                    .FloatMovementDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .Custom1 = Double.MinValue
                    .Custom2 = Double.MinValue
                    ' Already without a value, so this assignment changes nothing and raises
                    ' nothing.
                    .DeletedByID = Nothing
                    .DeletedByFirstName = String.Empty
                    .DeletedByLastName = String.Empty
                End With
                ' Stored only after every value is set, so the shared field never holds a
                ' half-filled instance.
                _empty = emptyInstance
            End If
            ' Callers receive the shared object, not a copy; setting a property on the result
            ' changes Empty for every later caller.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call through reflection, in the same order as Items.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection()
        With GetType(FloatMovement)
            ' GetProperty looks the name up as a string and returns Nothing when no public
            ' property has that name, so renaming a property requires changing this line too.
            result.Add(.GetProperty("FloatMovementID"))
            result.Add(.GetProperty("EntityID"))
            result.Add(.GetProperty("FloatMovementTypeID"))
            result.Add(.GetProperty("StoreTimestamp"))
            result.Add(.GetProperty("Amount"))
            result.Add(.GetProperty("ExpectedAmount"))
            result.Add(.GetProperty("RunningTotal"))
            result.Add(.GetProperty("ManagerID"))
            result.Add(.GetProperty("TeamMemberID"))
            result.Add(.GetProperty("WitnessName"))
            result.Add(.GetProperty("Variance"))
            result.Add(.GetProperty("ReferenceID"))
            result.Add(.GetProperty("FloatMovementSummaryID"))
            result.Add(.GetProperty("SyncId"))
            result.Add(.GetProperty("ManagerFirstName"))
            result.Add(.GetProperty("ManagerLastName"))
            result.Add(.GetProperty("TeamMemberFirstName"))
            result.Add(.GetProperty("TeamMemberLastName"))
            result.Add(.GetProperty("FloatMovementDate"))
            result.Add(.GetProperty("Custom1"))
            result.Add(.GetProperty("Custom2"))
            result.Add(.GetProperty("DeletedByID"))
            result.Add(.GetProperty("DeletedByFirstName"))
            result.Add(.GetProperty("DeletedByLastName"))
        End With
        Return result
    End Function

    ''' <summary>
    ''' Returns the same list of properties as PropertyInformation; FloatMovementList.CreateReader
    ''' passes it to MxBusinessObjectDataReader.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

#Region "shortcut object name properties"
    Public ReadOnly Property ManagerName As String
        Get
            ' String.Format turns a Nothing argument into an empty string: "Ann" and Nothing give
            ' "Ann ", and two Nothing values give a single space, never Nothing.
            Return String.Format("{0} {1}", ManagerFirstName, ManagerLastName)
        End Get
    End Property

    Public ReadOnly Property TeamMemberName As String
        Get
            ' Same formatting as ManagerName; with the String.Empty values that Empty assigns, the
            ' result is " ".
            Return String.Format("{0} {1}", TeamMemberFirstName, TeamMemberLastName)
        End Get
    End Property

#End Region
End Class

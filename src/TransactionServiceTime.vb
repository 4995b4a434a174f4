' Represents one service time record, made up of driver, clerk, device, event, value, status and
' destination tied to a transaction summary, as an EntityBase with change notification. It can be
' built from explicit values, from a data reader's current row or from a dictionary. The loaders
' fall back to MinValue for numbers, MxConstants.DATETIME_NULL for the time and Nothing for the
' nullable IDs, but strings fall back to Nothing from a reader and to String.Empty from a
' dictionary. Each setter stores the value, clears the cached Items dictionary and raises
' OnPropertyChanged only when the value actually changes. PropertyInformation and Items list the
' same thirteen properties in one order.
Option Strict On
Option Explicit On

Imports System.Reflection
Imports System.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionServiceTime
Inherits EntityBase

#Region " Fields "

    ''' <summary>
    ''' Holds the single instance that Empty returns once it has been created, shared by every
    ''' caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionServiceTime
    
#End Region

#Region " Properties "
	
Public Overridable Property TransactionServiceTimeID() As long
        Get
            Return _transactionServiceTimeID
        End Get
        Set(ByVal value As long)
            ' For a value type, CObj boxes the value, and a boxed value is never Nothing, so the
            ' Nothing tests are always false and the condition reduces to Not Equals. For example,
            ' with a current value of 10, setting 10 does nothing, while setting 11 stores it,
            ' drops the Items cache and raises OnPropertyChanged.
            If CObj(_transactionServiceTimeID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _transactionServiceTimeID.Equals(value)) OrElse _
               (CObj(value) Is Nothing AndAlso CObj(_transactionServiceTimeID) IsNot Nothing) Then
                _transactionServiceTimeID = value
                _items = Nothing
                OnPropertyChanged("TransactionServiceTimeID")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Integer
        Get
            Return _entityID
        End Get
        Set(ByVal value As Integer)
            ' Uses the same change test as TransactionServiceTimeID, so only a different Integer
            ' is stored and announced.
            If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse _
               (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property DriverID() As Integer
        Get
            Return _driverID
        End Get
        Set(ByVal value As Integer)
            If CObj(_driverID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _driverID.Equals(value)) OrElse _
               (CObj(value) Is Nothing AndAlso CObj(_driverID) IsNot Nothing) Then
                _driverID = value
                _items = Nothing
                OnPropertyChanged("DriverID")
            End If
        End Set
    End Property

    Public Overridable Property DriverName() As String
        Get
            Return _driverName
        End Get
        Set(ByVal value As String)
            ' For strings all three Nothing cases are real. Nothing to text and text to Nothing
            ' both count as changes, Nothing to Nothing does not, and otherwise Equals compares
            ' ordinally and case-sensitively.
            If _driverName Is Nothing AndAlso value IsNot Nothing OrElse _
               (value IsNot Nothing AndAlso Not _driverName.Equals(value)) OrElse _
               (value Is Nothing AndAlso _driverName IsNot Nothing) Then
                _driverName = value
                _items = Nothing
                OnPropertyChanged("DriverName")
            End If
        End Set
    End Property

    Public Overridable Property ServiceTime() As Date
        Get
            Return _serviceTime
        End Get
        Set(ByVal value As Date)
            ' Date is a value type, so, as with the numeric properties, only a different Date
            ' compared by Equals is stored. Assigning MxConstants.DATETIME_NULL counts as a change
            ' like any other value.
            If CObj(_serviceTime) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _serviceTime.Equals(value)) OrElse _
               (CObj(value) Is Nothing AndAlso CObj(_serviceTime) IsNot Nothing) Then
                _serviceTime = value
                _items = Nothing
                OnPropertyChanged("ServiceTime")
            End If
        End Set
    End Property

    Public Overridable Property ServiceEvent() As String
        Get
            Return _serviceEvent
        End Get
        Set(ByVal value As String)
            If _serviceEvent Is Nothing AndAlso value IsNot Nothing OrElse _
               (value IsNot Nothing AndAlso Not _serviceEvent.Equals(value)) OrElse _
               (value Is Nothing AndAlso _serviceEvent IsNot Nothing) Then
                _serviceEvent = value
                _items = Nothing
                OnPropertyChanged("ServiceEvent")
            End If
        End Set
    End Property

    Public Overridable Property Value() As Double
        Get
            Return _value
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises the event
            ' only once.
            If CObj(_value) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _value.Equals(value)) OrElse _
               (CObj(value) Is Nothing AndAlso CObj(_value) IsNot Nothing) Then
                _value = value
                _items = Nothing
                OnPropertyChanged("Value")
            End If
        End Set
    End Property

    Public Overridable Property TransactionSummaryID() As long
        Get
            Return _transactionSummaryID
        End Get
        Set(ByVal value As long)
            If CObj(_transactionSummaryID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _transactionSummaryID.Equals(value)) OrElse _
               (CObj(value) Is Nothing AndAlso CObj(_transactionSummaryID) IsNot Nothing) Then
                _transactionSummaryID = value
                _items = Nothing
                OnPropertyChanged("TransactionSummaryID")
            End If
        End Set
    End Property

    Public Overridable Property Status() As Integer
        Get
            Return _status
        End Get
        Set(ByVal value As Integer)
            If CObj(_status) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
               (CObj(value) IsNot Nothing AndAlso Not _status.Equals(value)) OrElse _
               (CObj(value) Is Nothing AndAlso CObj(_status) IsNot Nothing) Then
                _status = value
                _items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
    End Property

    Public Overridable Property Destination() As String
        Get
            Return _destination
        End Get
        Set(ByVal value As String)
            If _destination Is Nothing AndAlso value IsNot Nothing OrElse _
               (value IsNot Nothing AndAlso Not _destination.Equals(value)) OrElse _
               (value Is Nothing AndAlso _destination IsNot Nothing) Then
                _destination = value
                _items = Nothing
                OnPropertyChanged("Destination")
            End If
        End Set
    End Property

    Public Overridable Property ClerkID() As Nullable(Of Integer)
        Get
            Return _clerkID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Going from no value to a value is a change. Otherwise the boxed new value is
            ' compared, and boxing an empty Nullable gives Nothing. So 7 to Nothing and 7 to 8
            ' both fire, while 7 to 7 and Nothing to Nothing do not.
            If Not _clerkID.HasValue AndAlso value.HasValue OrElse _
               (_clerkID.HasValue AndAlso Not _clerkID.Value.Equals(CObj(value))) Then
                _clerkID = value
                _items = Nothing
                OnPropertyChanged("ClerkID")
            End If
        End Set
    End Property

    Public Overridable Property ClerkName() As String
        Get
            Return _clerkName
        End Get
        Set(ByVal value As String)
            If _clerkName Is Nothing AndAlso value IsNot Nothing OrElse _
               (value IsNot Nothing AndAlso Not _clerkName.Equals(value)) OrElse _
               (value Is Nothing AndAlso _clerkName IsNot Nothing) Then
                _clerkName = value
                _items = Nothing
                OnPropertyChanged("ClerkName")
            End If
        End Set
    End Property

    Public Overridable Property DeviceID() As Nullable(Of Byte)
        Get
            Return _deviceID
        End Get
        Set(ByVal value As Nullable(Of Byte))
            ' Uses the same Nullable change test as ClerkID, with Byte values.
            If Not _deviceID.HasValue AndAlso value.HasValue OrElse _
               (_deviceID.HasValue AndAlso Not _deviceID.Value.Equals(CObj(value))) Then
                _deviceID = value
                _items = Nothing
                OnPropertyChanged("DeviceID")
            End If
        End Set
    End Property
#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so no OnPropertyChanged is raised and _items stays Nothing
    ''' until Items is first read.
    ''' </summary>
    Public Sub New(ByVal transactionServiceTimeID As long, ByVal entityID As Integer, ByVal driverID As Integer, ByVal driverName As String, ByVal serviceTime As Date, ByVal serviceEvent As String, ByVal value As Double, ByVal transactionSummaryID As long, ByVal status As Integer, ByVal destination As String, ByVal clerkID As Nullable(Of Integer), ByVal clerkName As String, ByVal deviceID As Nullable(Of Byte))
        MyBase.New()
        _transactionServiceTimeID = transactionServiceTimeID
        _entityID = entityID
        _driverID = driverID
        _driverName = driverName
        _serviceTime = serviceTime
        _serviceEvent = serviceEvent
        _value = value
        _transactionSummaryID = transactionSummaryID
        _status = status
        _destination = destination
        _clerkID = clerkID
        _clerkName = clerkName
        _deviceID = deviceID
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after its current row is read. The list constructor uses the
        ' two-argument form with False instead.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' Reads the current row only and never calls Read, so the caller must position the reader
        ' first. Fields are set directly, so no change notifications are raised.
        _transactionServiceTimeID = DataHelper.TryGetValueFromReader(reader, "TransactionServiceTimeID", Long.MinValue)
        _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Integer.MinValue)
        _driverID = DataHelper.TryGetValueFromReader(reader, "DriverID", Integer.MinValue)
        ' The Of String form is written out because Nothing by itself gives no type to infer from.
        ' The same holds for the Nullable loaders below.
        _driverName = DataHelper.TryGetValueFromReader(Of String)(reader, "DriverName", Nothing)
        ' MxConstants.DATETIME_NULL is the fallback for ServiceTime here, in the dictionary
        ' constructor and in Empty, so all three agree on the no-time marker.
        _serviceTime = DataHelper.TryGetValueFromReader(reader, "ServiceTime", MxConstants.DATETIME_NULL)
        _serviceEvent = DataHelper.TryGetValueFromReader(Of String)(reader, "ServiceEvent", Nothing)
        _value = DataHelper.TryGetValueFromReader(reader, "Value", Double.MinValue)
        _transactionSummaryID = DataHelper.TryGetValueFromReader(reader, "TransactionSummaryID", Long.MinValue)
        _status = DataHelper.TryGetValueFromReader(reader, "Status", Integer.MinValue)
        _destination = DataHelper.TryGetValueFromReader(Of String)(reader, "Destination", Nothing)
        _clerkID = DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "ClerkID", Nothing)
        _clerkName = DataHelper.TryGetValueFromReader(Of String)(reader, "ClerkName", Nothing)
        _deviceID = DataHelper.TryGetValueFromReader(Of Nullable(Of Byte))(reader, "DeviceID", Nothing)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        _transactionServiceTimeID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionServiceTimeID", Long.MinValue)
        _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Integer.MinValue)
        _driverID = DataHelper.TryGetValueFromDictionary(dictionary, "DriverID", Integer.MinValue)
        ' Strings fall back to String.Empty here, unlike the reader constructor, which uses
        ' Nothing. Code that tests a loaded string for Nothing therefore gets different results
        ' depending on the source.
        _driverName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DriverName", String.Empty)
        _serviceTime = DataHelper.TryGetValueFromDictionary(dictionary, "ServiceTime", MxConstants.DATETIME_NULL)
        _serviceEvent = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ServiceEvent", String.Empty)
        _value = DataHelper.TryGetValueFromDictionary(dictionary, "Value", Double.MinValue)
        _transactionSummaryID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionSummaryID", Long.MinValue)
        _status = DataHelper.TryGetValueFromDictionary(dictionary, "Status", Integer.MinValue)
        _destination = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Destination", String.Empty)
        ' Nullable IDs fall back to Nothing in both loaders and in Empty.
        _clerkID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "ClerkID", Nothing)
        _clerkName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ClerkName", String.Empty)
        _deviceID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Byte))(dictionary, "DeviceID", Nothing)
    End Sub

#End Region

#Region " Interface Implementations "

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is rebuilt from the fields on the first read after construction, or
            ' after any setter that changed a value. For example, after DriverName changes from A
            ' to B, the next read returns a new dictionary holding B. Its keys match
            ' PropertyInformation.
            If _items Is Nothing Then
                _items = new Dictionary(Of string, object)
                _items.Add("TransactionServiceTimeID", _transactionServiceTimeID)
                _items.Add("EntityID", _entityID)
                _items.Add("DriverID", _driverID)
                _items.Add("DriverName", _driverName)
                _items.Add("ServiceTime", _serviceTime)
                _items.Add("ServiceEvent", _serviceEvent)
                _items.Add("Value", _value)
                _items.Add("TransactionSummaryID", _transactionSummaryID)
                _items.Add("Status", _status)
                _items.Add("Destination", _destination)
                ' A Nullable with no value is boxed as Nothing, so an unset ClerkID or DeviceID
                ' appears as a Nothing entry.
                _items.Add("ClerkID", _clerkID)
                _items.Add("ClerkName", _clerkName)
                _items.Add("DeviceID", _deviceID)
            End If
            ' Returns the cached dictionary itself, so edits by a caller persist until a setter
            ' clears the cache.
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As TransactionServiceTime
        Get
                If _empty Is Nothing Then
                    ' The instance is stored in the shared field before its properties are set.
                    ' Unlike the constructors, these assignments go through the setters, so each
                    ' one that differs from the new instance's default raises OnPropertyChanged,
                    ' while ClerkID and DeviceID stay Nothing and raise none.
                    _empty = New TransactionServiceTime
                    With _empty
                        .TransactionServiceTimeID = Long.MinValue
                        .EntityID = Integer.MinValue
                        .DriverID = Integer.MinValue
                        .DriverName = String.Empty
                        .ServiceTime = MxConstants.DATETIME_NULL
                        .ServiceEvent = String.Empty
                        .Value = Double.MinValue
                        .TransactionSummaryID = Long.MinValue
                        .Status = Integer.MinValue
                        .Destination = String.Empty
                        .ClerkID = Nothing
                        .ClerkName = String.Empty
                        .DeviceID = Nothing
                        End With
                End If
                ' Every caller gets this same instance, so a change made to it is seen by all
                ' later Empty reads.
                Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim pic As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As Type = GetType(TransactionServiceTime)
        ' The list's CreateReader passes this collection, through ReaderPropertyInformation, to
        ' its data reader. GetProperty returns Nothing for an unknown name, so a renamed property
        ' must be renamed here as well.
        pic.Add(t.GetProperty("TransactionServiceTimeID"))
        pic.Add(t.GetProperty("EntityID"))
        pic.Add(t.GetProperty("DriverID"))
        pic.Add(t.GetProperty("DriverName"))
        pic.Add(t.GetProperty("ServiceTime"))
        pic.Add(t.GetProperty("ServiceEvent"))
        pic.Add(t.GetProperty("Value"))
        pic.Add(t.GetProperty("TransactionSummaryID"))
        pic.Add(t.GetProperty("Status"))
        pic.Add(t.GetProperty("Destination"))
        pic.Add(t.GetProperty("ClerkID"))
        pic.Add(t.GetProperty("ClerkName"))
        pic.Add(t.GetProperty("DeviceID"))
        Return pic
    End Function

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            ' Returns the same property set as PropertyInformation, as a new collection on each
            ' call.
            Return PropertyInformation
    End Function

#End Region

#Region " Member Fields "

    ''' <summary>
    ''' Backing fields for the properties above. The constructors write them directly, bypassing the
    ''' change checks and notifications.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionServiceTimeID As long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _driverID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _driverName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceTime As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceEvent As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _value As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSummaryID As long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _status As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _destination As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clerkID As Nullable(Of Integer)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clerkName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _deviceID As Nullable(Of Byte)
    ''' <summary>
    ''' Cache behind Items, which every setter that changes a value resets to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

End Class

' Carries one employee attendance row (identity, store and clock fields, a code, a record type and
' two time amounts) between data readers, dictionaries and business-object readers. A punch is
' filled from the current row of an IDataReader, from an IDictionary, from explicit values or by
' copying another punch, and DALSAVEXPunchList reads every row of a reader into a list. Each
' property setter discards the cached Items dictionary, and Items rebuilds it from the fields on
' its next access. PropertyInformation lists the properties in a fixed order, and CreateReader
' hands that list to MxBusinessObjectDataReader to expose the list as a reader again.
Imports System.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Configuration.Xml
Imports Brinofen.Configuration.Domain
Imports System.Reflection
Imports RENVATEC.Utilities

Namespace Labour
''' <summary>
''' One time-clock record for an employee on an attendance date, with on-clock and meal-period time.
''' It has no Key, so DALSAVEXPunchList accepts duplicates.
''' </summary>
<Serializable()> _
Public Class DALSAVEXPunch
    Inherits EntityBase

#Region " Private Variables "
    ''' <summary>
    ''' The reader, dictionary and Empty paths mark a numeric field with no value as MinValue and
    ''' the date as MxConstants.DATETIME_NULL. A plain New() leaves every field at its type default
    ''' instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _employeeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _clockID As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sSN As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _firstName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _middleInitial As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _attendDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _code As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _recordType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onClockTime As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mealPeriodTime As Double
    ''' <summary>
    ''' Created on the first call to Empty, then returned to every later caller as the same object.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DALSAVEXPunch
    ''' <summary>
    ''' Cached name-to-value snapshot built by Items, where Nothing means it must be rebuilt. Every
    ''' setter clears it, even when the value is unchanged, so the snapshot never lags a property
    ''' change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region


#Region " Public Properties "
    Public Overridable Property EmployeeID() As Long
        Get
            Return _employeeID
        End Get
        Set(ByVal value As Long)
            ' The cache is cleared before the comparison, so any assignment forces Items to
            ' rebuild, even one with the current value. OnPropertyChanged fires only when the
            ' value actually differs.
            _items = Nothing
            If _employeeID <> value Then
                _employeeID = value
                OnPropertyChanged("EmployeeID")
            End If
        End Set
    End Property

    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            _items = Nothing
            ' VB string comparison treats Nothing and an empty string as equal. Assigning
            ' String.Empty to a field that still holds Nothing therefore keeps Nothing and raises
            ' no change notice, and this holds for every String property here.
            If _storeNumber <> value Then
                _storeNumber = value
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    Public Overridable Property ClockID() As String
        Get
            Return _clockID
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _clockID <> value Then
                _clockID = value
                OnPropertyChanged("ClockID")
            End If
        End Set
    End Property

    Public Overridable Property SSN() As String
        Get
            Return _sSN
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _sSN <> value Then
                _sSN = value
                OnPropertyChanged("SSN")
            End If
        End Set
    End Property

    Public Overridable Property FirstName() As String
        Get
            Return _firstName
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _firstName <> value Then
                _firstName = value
                OnPropertyChanged("FirstName")
            End If
        End Set
    End Property

    Public Overridable Property MiddleInitial() As String
        Get
            Return _middleInitial
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _middleInitial <> value Then
                _middleInitial = value
                OnPropertyChanged("MiddleInitial")
            End If
        End Set
    End Property

    Public Overridable Property LastName() As String
        Get
            Return _lastName
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _lastName <> value Then
                _lastName = value
                OnPropertyChanged("LastName")
            End If
        End Set
    End Property

    Public Overridable Property AttendDate() As Date
        Get
            Return _attendDate
        End Get
        Set(ByVal value As Date)
            _items = Nothing
            If _attendDate <> value Then
                _attendDate = value
                OnPropertyChanged("AttendDate")
            End If
        End Set
    End Property

    Public Overridable Property Code() As Integer
        Get
            Return _code
        End Get
        Set(ByVal value As Integer)
            _items = Nothing
            If _code <> value Then
                _code = value
                OnPropertyChanged("Code")
            End If
        End Set
    End Property

    Public Overridable Property RecordType() As String
        Get
            Return _recordType
        End Get
        Set(ByVal value As String)
            _items = Nothing
            If _recordType <> value Then
                _recordType = value
                OnPropertyChanged("RecordType")
            End If
        End Set
    End Property

    Public Overridable Property OnClockTime() As Double
        Get
            Return _onClockTime
        End Get
        Set(ByVal value As Double)
            _items = Nothing
            ' NaN never compares equal to itself, so assigning NaN stores it and raises
            ' OnPropertyChanged on every call.
            If _onClockTime <> value Then
                _onClockTime = value
                OnPropertyChanged("OnClockTime")
            End If
        End Set
    End Property

    Public Overridable Property MealPeriodTime() As Double
        Get
            Return _mealPeriodTime
        End Get
        Set(ByVal value As Double)
            _items = Nothing
            If _mealPeriodTime <> value Then
                _mealPeriodTime = value
                OnPropertyChanged("MealPeriodTime")
            End If
        End Set
    End Property
#End Region


#Region " Constructors "
    ''' <summary>
    ''' Leaves numbers at 0, strings at Nothing and the date at Date's default value, not the
    ''' markers Empty uses.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so no OnPropertyChanged is raised. _items is still Nothing on a
    ''' new instance, so Items will build from these values.
    ''' </summary>
    Public Sub New(ByVal employeeID As Long, ByVal storeNumber As String, _
                ByVal clockID As String, ByVal sSN As String, _
                ByVal firstName As String, ByVal middleInitial As String, _
                ByVal lastName As String, ByVal attendDate As Date, _
                ByVal code As Integer, ByVal recordType As String, _
                ByVal onClockTime As Double, ByVal mealPeriodTime As Double)

        _employeeID = employeeID
        _storeNumber = storeNumber
        _clockID = clockID
        _sSN = sSN
        _firstName = firstName
        _middleInitial = middleInitial
        _lastName = lastName
        _attendDate = attendDate
        _code = code
        _recordType = recordType
        _onClockTime = onClockTime
        _mealPeriodTime = mealPeriodTime

    End Sub

    ''' <summary>
    ''' Reads the reader's current row without calling Read, so the caller must already have
    ''' advanced it. Each column is looked up by name, and the value passed with it is MinValue for
    ''' numbers, Nothing for strings and DATETIME_NULL for the date.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        _employeeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EmployeeID", Long.MinValue)
        _storeNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _clockID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ClockID", Nothing)
        _sSN = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SSN", Nothing)
        _firstName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FirstName", Nothing)
        _middleInitial = MxDataUtility.TryGetValueFromReader(Of String)(reader, "MiddleInitial", Nothing)
        _lastName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "LastName", Nothing)
        _attendDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "AttendDate", MxConstants.DATETIME_NULL)
        _code = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Code", Integer.MinValue)
        _recordType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "RecordType", Nothing)
        _onClockTime = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "OnClockTime", Double.MinValue)
        _mealPeriodTime = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "MealPeriodTime", Double.MinValue)

        ' With the default closeAfterRead of True, the reader is closed after this single row.
        ' DALSAVEXPunchList passes False so it can keep reading.
        If closeAfterRead Then reader.Close()

    End Sub
    ''' <summary>
    ''' Uses the same column names and fallbacks as the reader constructor, except that strings fall
    ''' back to String.Empty rather than Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _employeeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EmployeeID", Long.MinValue)
        _storeNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _clockID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ClockID", String.Empty)
        _sSN = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SSN", String.Empty)
        _firstName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FirstName", String.Empty)
        _middleInitial = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "MiddleInitial", String.Empty)
        _lastName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "LastName", String.Empty)
        _attendDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "AttendDate", MxConstants.DATETIME_NULL)
        _code = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Code", Integer.MinValue)
        _recordType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "RecordType", String.Empty)
        _onClockTime = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "OnClockTime", Double.MinValue)
        _mealPeriodTime = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "MealPeriodTime", Double.MinValue)

    End Sub
    ''' <summary>
    ''' Copies through the property setters rather than the fields, so OnPropertyChanged fires for
    ''' each value that differs from the new instance's defaults. A source string that is empty
    ''' stays Nothing here, because the setters compare it equal to Nothing. A Nothing source throws
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal source As DALSAVEXPunch)

        EmployeeID = source.EmployeeID
        StoreNumber = source.StoreNumber
        ClockID = source.ClockID
        SSN = source.SSN
        FirstName = source.FirstName
        MiddleInitial = source.MiddleInitial
        LastName = source.LastName
        AttendDate = source.AttendDate
        Code = source.Code
        RecordType = source.RecordType
        OnClockTime = source.OnClockTime
        MealPeriodTime = source.MealPeriodTime

    End Sub
#End Region


#Region " Public Methods"
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Builds the dictionary once and returns that same object until a setter clears it.
            ' Changes a caller makes to the returned dictionary alter that cached copy, not the
            ' fields. For example, after EmployeeID = 5 the next call builds a new dictionary
            ' whose "EmployeeID" entry is 5.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)
                _items.Add("EmployeeID", _employeeID)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("ClockID", _clockID)
                _items.Add("SSN", _sSN)
                _items.Add("FirstName", _firstName)
                _items.Add("MiddleInitial", _middleInitial)
                _items.Add("LastName", _lastName)
                _items.Add("AttendDate", _attendDate)
                _items.Add("Code", _code)
                _items.Add("RecordType", _recordType)
                _items.Add("OnClockTime", _onClockTime)
                _items.Add("MealPeriodTime", _mealPeriodTime)

            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As DALSAVEXPunch
        Get
            ' Builds the marker through the setters and caches it. Later calls return that same
            ' object, so changing a property on it changes what every later Empty caller sees.
            If _empty Is Nothing Then
                Dim emptyInstance As New DALSAVEXPunch

                With emptyInstance
                    .EmployeeID = Long.MinValue
                    ' The new instance's strings are Nothing, and VB compares Nothing equal to an
                    ' empty string, so these String.Empty assignments leave the string fields
                    ' Nothing.
                    .StoreNumber = String.Empty
                    .ClockID = String.Empty
                    .SSN = String.Empty
                    .FirstName = String.Empty
                    .MiddleInitial = String.Empty
                    .LastName = String.Empty
                    .AttendDate = MxConstants.DATETIME_NULL
                    .Code = Integer.MinValue
                    .RecordType = String.Empty
                    .OnClockTime = Double.MinValue
                    .MealPeriodTime = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Looks up each of the twelve properties by name through reflection, in the order added here.
    ''' GetProperty returns Nothing for a name that matches no public property, so each name must
    ''' stay in step with its property.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        With GetType(DALSAVEXPunch)
            result.Add(.GetProperty("EmployeeID"))
            result.Add(.GetProperty("StoreNumber"))
            result.Add(.GetProperty("ClockID"))
            result.Add(.GetProperty("SSN"))
            result.Add(.GetProperty("FirstName"))
            result.Add(.GetProperty("MiddleInitial"))
            result.Add(.GetProperty("LastName"))
            result.Add(.GetProperty("AttendDate"))
            result.Add(.GetProperty("Code"))
            result.Add(.GetProperty("RecordType"))
            result.Add(.GetProperty("OnClockTime"))
            result.Add(.GetProperty("MealPeriodTime"))
        End With
        Return result
    End Function

    ''' <summary>
    ''' Gives CreateReader the same full twelve-property list; there is no reader-specific subset.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function


#End Region


End Class


''' <summary>
''' List of punches with no key, so the same employee and date can appear any number of times. Order
''' follows the order in which rows were read or items were added.
''' </summary>
<Serializable()> _
Public Class DALSAVEXPunchList
    Inherits List(Of DALSAVEXPunch)


#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Calls Read in a loop and builds each punch from the current row, passing closeAfterRead as
    ''' False so the loop can continue. The Finally closes the reader only when closeAfterRead is
    ''' True and the reader is still open, and it runs even if a row fails to convert.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        Try
            Do While reader.Read
                MyBase.Add(New DALSAVEXPunch(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Casts the List(Of DALSAVEXPunch) to a List(Of EntityBase)
    ''' </summary>
    ''' <returns>List(Of EntityBase)</returns>
    ''' <remarks>This method is used since List(Of DALSAVEXPunch) cannot be cast directly into List(Of EntityBase) by using the CTYPE function</remarks>
    Public Function ToBaseList() As List(Of EntityBase)
        ' ToArray yields the same punch references, so the returned list is new but shares its
        ' elements with this list.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of DALSAVEXPunch)

        ' Exposes this list as a reader whose columns come from ReaderPropertyInformation, in that
        ' order.
        Return New MxBusinessObjectDataReader(Of DALSAVEXPunch)(Me, DALSAVEXPunch.ReaderPropertyInformation)

    End Function

#End Region


#Region " Public Methods "
    ''' <summary>
    ''' Creates a "deep" copy of the collection.  
    ''' </summary>
    ''' <returns>DALSAVEXPunchList</returns>
    Public Function Copy() As DALSAVEXPunchList

        Dim collection As DALSAVEXPunchList

        collection = New DALSAVEXPunchList

        For Each item As DALSAVEXPunch In Me
            ' Each element is rebuilt by the copy constructor, so the new list holds separate
            ' punch objects with the same property values.
            collection.Add(New DALSAVEXPunch(item))
        Next

        Return collection
    End Function
#End Region

End Class


End Namespace

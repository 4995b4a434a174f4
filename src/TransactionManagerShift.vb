' Holds one row of shift data (entity, fiscal year, period, employee, date, type, fourteen Double
' shift values and fourteen Decimal rate values) and a list type that fills itself from a data
' reader. A record is built empty, from explicit arguments, from the current row of an IDataReader
' or from an IDictionary. The last two look up each value under a key spelled exactly like its
' property. The Items dictionary is a lazily built snapshot of all fields; every property setter
' discards it, so it is rebuilt on the next read after a change. TransactionManagerShiftList
' drives the reader constructor row by row and takes charge of closing the reader.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionManagerShift
    Inherits MxBusinessObject

    ''' <summary>
    ''' The fields back the public properties one to one. Constructors write them directly, while
    ''' outside code goes through the setters, which also clear the Items cache.
    ''' </summary>
    Private _entityID As Long
    Private _fiscalYear As String
    Private _periodNo As Integer
    Private _employeeID As Long
    Private _shiftDate As Date
    Private _shiftType As Integer
    ''' <summary>
    ''' Fourteen Double slots filled from Shift1 through Shift14. The reader and dictionary
    ''' constructors pass Double.MinValue as the default for each, the same value Empty assigns.
    ''' </summary>
    Private _shift1 As Double
    Private _shift2 As Double
    Private _shift3 As Double
    Private _shift4 As Double
    Private _shift5 As Double
    Private _shift6 As Double
    Private _shift7 As Double
    Private _shift8 As Double
    Private _shift9 As Double
    Private _shift10 As Double
    Private _shift11 As Double
    Private _shift12 As Double
    Private _shift13 As Double
    Private _shift14 As Double
    ''' <summary>
    ''' Fourteen Decimal slots filled from Rate1 through Rate14, with Decimal.MinValue passed as the
    ''' default when loading from a reader or dictionary.
    ''' </summary>
    Private _rate1 As Decimal
    Private _rate2 As Decimal
    Private _rate3 As Decimal
    Private _rate4 As Decimal
    Private _rate5 As Decimal
    Private _rate6 As Decimal
    Private _rate7 As Decimal
    Private _rate8 As Decimal
    Private _rate9 As Decimal
    Private _rate10 As Decimal
    Private _rate11 As Decimal
    Private _rate12 As Decimal
    Private _rate13 As Decimal
    Private _rate14 As Decimal
    ''' <summary>
    ''' Shared backing field for Empty. It stays Nothing until Empty is first read and then holds
    ''' one instance for the whole AppDomain.
    ''' </summary>
    Private Shared _empty As TransactionManagerShift
    ''' <summary>
    ''' Cache behind Items, where Nothing means it must be rebuilt from the fields. Each setter
    ''' resets it to Nothing, so Items never returns values older than the last change made through
    ''' a property.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Every property follows the same pattern: the getter returns the field, and the setter stores
    ''' the value and discards the Items cache, even when the new value equals the old one.
    ''' </summary>
    Public Property EntityID As Long
        Get
            Return _entityID
        End Get
        Set(value As Long)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    Public Property FiscalYear As String
        Get
            Return _fiscalYear
        End Get
        Set(value As String)
            ' FiscalYear can hold Nothing or String.Empty for a missing year, depending on whether
            ' the record came from a reader or from a dictionary or Empty.
            _fiscalYear = value
            _items = Nothing
        End Set
    End Property

    Public Property PeriodNo As Integer
        Get
            Return _periodNo
        End Get
        Set(value As Integer)
            _periodNo = value
            _items = Nothing
        End Set
    End Property

    Public Property EmployeeID As Long
        Get
            Return _employeeID
        End Get
        Set(value As Long)
            _employeeID = value
            _items = Nothing
        End Set
    End Property

    Public Property ShiftDate As Date
        Get
            Return _shiftDate
        End Get
        Set(value As Date)
            _shiftDate = value
            _items = Nothing
        End Set
    End Property

    Public Property ShiftType As Integer
        Get
            Return _shiftType
        End Get
        Set(value As Integer)
            _shiftType = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Shift1 to Shift14 are independent values. Nothing in this class sums, validates or orders
    ''' them, so any range rule has to be enforced by callers.
    ''' </summary>
    Public Property Shift1 As Double
        Get
            Return _shift1
        End Get
        Set(value As Double)
            _shift1 = value
            _items = Nothing
        End Set
    End Property

    Public Property Shift2 As Double
        Get
            Return _shift2
        End Get
        Set(value As Double)
            _shift2 = value
            _items = Nothing
        End Set
    End Property

    Public Property Shift3 As Double
        Get
            Return _shift3
        End Get
        Set(value As Double)
            _shift3 = value
            _items = Nothing
        End Set
    End Property

    Public Property Shift4 As Double
        Get
            Return _shift4
        End Get
        Set(value As Double)
            _shift4 = value
            _items = Nothing
        End Set
    End Property

    Public Property Shift5 As Double
        Get
            Return _shift5
        End Get
        Set(value As Double)
            _shift5 = value
            _items = Nothing
        End Set
    End Property

    Public Property Shift6 As Double
        Get
            Return _shift6
        End Get
        Set(value As Double)
            _shift6 = value
            _items = Nothing
        End Set
    End Property

    Public Property Shift7 As Double
        Get
            Return _shift7
        End Get
        Set(value As Double)
            _shift7 = value
            _items = Nothing
        End Set
    End Property

    Public Property Shift8 As Double
        Get
            Return _shift8
        End Get
        Set(value As Double)
            _shift8 = value
            _items = Nothing
        End Set
    End Property

    Public Property Shift9 As Double
        Get
            Return _shift9
        End Get
        Set(value As Double)
            _shift9 = value
            _items = Nothing
        End Set
    End Property

    Public Property Shift10 As Double
        Get
            Return _shift10
        End Get
        Set(value As Double)
            _shift10 = value
            _items = Nothing
        End Set
    End Property

    Public Property Shift11 As Double
        Get
            Return _shift11
        End Get
        Set(value As Double)
            _shift11 = value
            _items = Nothing
        End Set
    End Property

    Public Property Shift12 As Double
        Get
            Return _shift12
        End Get
        Set(value As Double)
            _shift12 = value
            _items = Nothing
        End Set
    End Property

    Public Property Shift13 As Double
        Get
            Return _shift13
        End Get
        Set(value As Double)
            _shift13 = value
            _items = Nothing
        End Set
    End Property

    Public Property Shift14 As Double
        Get
            Return _shift14
        End Get
        Set(value As Double)
            _shift14 = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Rate1 to Rate14 are Decimal rather than Double, so a value such as 12.35 keeps its exact
    ''' decimal digits, unlike the Double shift values.
    ''' </summary>
    Public Property Rate1 As Decimal
        Get
            Return _rate1
        End Get
        Set(value As Decimal)
            _rate1 = value
            _items = Nothing
        End Set
    End Property

    Public Property Rate2 As Decimal
        Get
            Return _rate2
        End Get
        Set(value As Decimal)
            _rate2 = value
            _items = Nothing
        End Set
    End Property

    Public Property Rate3 As Decimal
        Get
            Return _rate3
        End Get
        Set(value As Decimal)
            _rate3 = value
            _items = Nothing
        End Set
    End Property

    Public Property Rate4 As Decimal
        Get
            Return _rate4
        End Get
        Set(value As Decimal)
            _rate4 = value
            _items = Nothing
        End Set
    End Property

    Public Property Rate5 As Decimal
        Get
            Return _rate5
        End Get
        Set(value As Decimal)
            _rate5 = value
            _items = Nothing
        End Set
    End Property

    Public Property Rate6 As Decimal
        Get
            Return _rate6
        End Get
        Set(value As Decimal)
            _rate6 = value
            _items = Nothing
        End Set
    End Property

    Public Property Rate7 As Decimal
        Get
            Return _rate7
        End Get
        Set(value As Decimal)
            _rate7 = value
            _items = Nothing
        End Set
    End Property

    Public Property Rate8 As Decimal
        Get
            Return _rate8
        End Get
        Set(value As Decimal)
            _rate8 = value
            _items = Nothing
        End Set
    End Property

    Public Property Rate9 As Decimal
        Get
            Return _rate9
        End Get
        Set(value As Decimal)
            _rate9 = value
            _items = Nothing
        End Set
    End Property

    Public Property Rate10 As Decimal
        Get
            Return _rate10
        End Get
        Set(value As Decimal)
            _rate10 = value
            _items = Nothing
        End Set
    End Property

    Public Property Rate11 As Decimal
        Get
            Return _rate11
        End Get
        Set(value As Decimal)
            _rate11 = value
            _items = Nothing
        End Set
    End Property

    Public Property Rate12 As Decimal
        Get
            Return _rate12
        End Get
        Set(value As Decimal)
            _rate12 = value
            _items = Nothing
        End Set
    End Property

    Public Property Rate13 As Decimal
        Get
            Return _rate13
        End Get
        Set(value As Decimal)
            _rate13 = value
            _items = Nothing
        End Set
    End Property

    Public Property Rate14 As Decimal
        Get
            Return _rate14
        End Get
        Set(value As Decimal)
            _rate14 = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Leaves every field at its CLR default (0, Nothing, or Date.MinValue for the date), not at
    ''' the markers Empty uses. A record made this way therefore does not match Empty field by
    ''' field.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Copies all 34 arguments straight into the fields without checks. The argument order is the
    ''' field order: the six key fields, then shift1 to shift14, then rate1 to rate14.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal fiscalYear As String, ByVal periodNo As Integer, ByVal employeeID As Long, ByVal shiftDate As Date, ByVal shiftType As Integer, ByVal shift1 As Double, ByVal shift2 As Double, ByVal shift3 As Double, ByVal shift4 As Double, ByVal shift5 As Double, ByVal shift6 As Double, ByVal shift7 As Double, ByVal shift8 As Double, ByVal shift9 As Double, ByVal shift10 As Double, ByVal shift11 As Double, ByVal shift12 As Double, ByVal shift13 As Double, ByVal shift14 As Double, ByVal rate1 As Decimal, ByVal rate2 As Decimal, ByVal rate3 As Decimal, ByVal rate4 As Decimal, ByVal rate5 As Decimal, ByVal rate6 As Decimal, ByVal rate7 As Decimal, ByVal rate8 As Decimal, ByVal rate9 As Decimal, ByVal rate10 As Decimal, ByVal rate11 As Decimal, ByVal rate12 As Decimal, ByVal rate13 As Decimal, ByVal rate14 As Decimal)
        _entityID = entityID
        _fiscalYear = fiscalYear
        _periodNo = periodNo
        _employeeID = employeeID
        _shiftDate = shiftDate
        _shiftType = shiftType
        _shift1 = shift1
        _shift2 = shift2
        _shift3 = shift3
        _shift4 = shift4
        _shift5 = shift5
        _shift6 = shift6
        _shift7 = shift7
        _shift8 = shift8
        _shift9 = shift9
        _shift10 = shift10
        _shift11 = shift11
        _shift12 = shift12
        _shift13 = shift13
        _shift14 = shift14
        _rate1 = rate1
        _rate2 = rate2
        _rate3 = rate3
        _rate4 = rate4
        _rate5 = rate5
        _rate6 = rate6
        _rate7 = rate7
        _rate8 = rate8
        _rate9 = rate9
        _rate10 = rate10
        _rate11 = rate11
        _rate12 = rate12
        _rate13 = rate13
        _rate14 = rate14
    End Sub

    ''' <summary>
    ''' Reads the reader's current row without calling Read itself, so the caller must already have
    ''' called Read and got True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Each field is fetched by column name with a typed default argument. Long.MinValue,
        ' Integer.MinValue, Double.MinValue and Decimal.MinValue match what Empty assigns, so a
        ' field left at its default equals the same field on Empty.
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        ' FiscalYear's default here is Nothing, while the dictionary constructor and Empty use
        ' String.Empty, so a missing year can arrive as either value depending on the source.
        _fiscalYear = MxDataUtility.TryGetValueFromReader(reader, "FiscalYear", DirectCast(Nothing, String))
        _periodNo = MxDataUtility.TryGetValueFromReader(reader, "PeriodNo", Integer.MinValue)
        _employeeID = MxDataUtility.TryGetValueFromReader(reader, "EmployeeID", Long.MinValue)
        ' ShiftDate is read with the type argument given explicitly as Date and defaults to
        ' MxConstants.DATETIME_NULL, the same marker Empty uses.
        _shiftDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "ShiftDate", MxConstants.DATETIME_NULL)
        _shiftType = MxDataUtility.TryGetValueFromReader(reader, "ShiftType", Integer.MinValue)
        _shift1 = MxDataUtility.TryGetValueFromReader(reader, "Shift1", Double.MinValue)
        _shift2 = MxDataUtility.TryGetValueFromReader(reader, "Shift2", Double.MinValue)
        _shift3 = MxDataUtility.TryGetValueFromReader(reader, "Shift3", Double.MinValue)
        _shift4 = MxDataUtility.TryGetValueFromReader(reader, "Shift4", Double.MinValue)
        _shift5 = MxDataUtility.TryGetValueFromReader(reader, "Shift5", Double.MinValue)
        _shift6 = MxDataUtility.TryGetValueFromReader(reader, "Shift6", Double.MinValue)
        _shift7 = MxDataUtility.TryGetValueFromReader(reader, "Shift7", Double.MinValue)
        _shift8 = MxDataUtility.TryGetValueFromReader(reader, "Shift8", Double.MinValue)
        _shift9 = MxDataUtility.TryGetValueFromReader(reader, "Shift9", Double.MinValue)
        _shift10 = MxDataUtility.TryGetValueFromReader(reader, "Shift10", Double.MinValue)
        _shift11 = MxDataUtility.TryGetValueFromReader(reader, "Shift11", Double.MinValue)
        _shift12 = MxDataUtility.TryGetValueFromReader(reader, "Shift12", Double.MinValue)
        _shift13 = MxDataUtility.TryGetValueFromReader(reader, "Shift13", Double.MinValue)
        _shift14 = MxDataUtility.TryGetValueFromReader(reader, "Shift14", Double.MinValue)
        _rate1 = MxDataUtility.TryGetValueFromReader(reader, "Rate1", Decimal.MinValue)
        _rate2 = MxDataUtility.TryGetValueFromReader(reader, "Rate2", Decimal.MinValue)
        _rate3 = MxDataUtility.TryGetValueFromReader(reader, "Rate3", Decimal.MinValue)
        _rate4 = MxDataUtility.TryGetValueFromReader(reader, "Rate4", Decimal.MinValue)
        _rate5 = MxDataUtility.TryGetValueFromReader(reader, "Rate5", Decimal.MinValue)
        _rate6 = MxDataUtility.TryGetValueFromReader(reader, "Rate6", Decimal.MinValue)
        _rate7 = MxDataUtility.TryGetValueFromReader(reader, "Rate7", Decimal.MinValue)
        _rate8 = MxDataUtility.TryGetValueFromReader(reader, "Rate8", Decimal.MinValue)
        _rate9 = MxDataUtility.TryGetValueFromReader(reader, "Rate9", Decimal.MinValue)
        _rate10 = MxDataUtility.TryGetValueFromReader(reader, "Rate10", Decimal.MinValue)
        _rate11 = MxDataUtility.TryGetValueFromReader(reader, "Rate11", Decimal.MinValue)
        _rate12 = MxDataUtility.TryGetValueFromReader(reader, "Rate12", Decimal.MinValue)
        _rate13 = MxDataUtility.TryGetValueFromReader(reader, "Rate13", Decimal.MinValue)
        _rate14 = MxDataUtility.TryGetValueFromReader(reader, "Rate14", Decimal.MinValue)

        ' Closing is optional because the list constructor passes False to read many rows from one
        ' reader. With the default True, a single-record load closes the reader right after its
        ' row.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds the record from an IDictionary keyed by the same names as the reader columns and the
    ''' Items keys, so a dictionary with the same keys as Items can be passed back in.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        ' Unlike the reader constructor, a missing FiscalYear defaults to String.Empty here.
        _fiscalYear = MxDataUtility.TryGetValueFromDictionary(dictionary, "FiscalYear", String.Empty)
        _periodNo = MxDataUtility.TryGetValueFromDictionary(dictionary, "PeriodNo", Integer.MinValue)
        _employeeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EmployeeID", Long.MinValue)
        ' The date default and explicit Date type argument mirror the reader constructor, keeping
        ' both load paths consistent for ShiftDate.
        _shiftDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "ShiftDate", MxConstants.DATETIME_NULL)
        _shiftType = MxDataUtility.TryGetValueFromDictionary(dictionary, "ShiftType", Integer.MinValue)
        _shift1 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Shift1", Double.MinValue)
        _shift2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Shift2", Double.MinValue)
        _shift3 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Shift3", Double.MinValue)
        _shift4 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Shift4", Double.MinValue)
        _shift5 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Shift5", Double.MinValue)
        _shift6 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Shift6", Double.MinValue)
        _shift7 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Shift7", Double.MinValue)
        _shift8 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Shift8", Double.MinValue)
        _shift9 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Shift9", Double.MinValue)
        _shift10 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Shift10", Double.MinValue)
        _shift11 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Shift11", Double.MinValue)
        _shift12 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Shift12", Double.MinValue)
        _shift13 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Shift13", Double.MinValue)
        _shift14 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Shift14", Double.MinValue)
        _rate1 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rate1", Decimal.MinValue)
        _rate2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rate2", Decimal.MinValue)
        _rate3 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rate3", Decimal.MinValue)
        _rate4 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rate4", Decimal.MinValue)
        _rate5 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rate5", Decimal.MinValue)
        _rate6 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rate6", Decimal.MinValue)
        _rate7 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rate7", Decimal.MinValue)
        _rate8 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rate8", Decimal.MinValue)
        _rate9 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rate9", Decimal.MinValue)
        _rate10 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rate10", Decimal.MinValue)
        _rate11 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rate11", Decimal.MinValue)
        _rate12 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rate12", Decimal.MinValue)
        _rate13 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rate13", Decimal.MinValue)
        _rate14 = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rate14", Decimal.MinValue)
    End Sub

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from treating this dictionary as a member; its contents are
    ''' already exposed through the public properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built on the first read after construction or after any setter ran. Writing into the
            ' returned dictionary does not change the fields, and the next setter call discards
            ' those writes.
            If _items Is Nothing Then
                ' Dictionary.Add throws on a repeated key, so each key must appear once. The keys
                ' match the column names the reader constructor reads.
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("PeriodNo", _periodNo)
                _items.Add("EmployeeID", _employeeID)
                _items.Add("ShiftDate", _shiftDate)
                _items.Add("ShiftType", _shiftType)
                _items.Add("Shift1", _shift1)
                _items.Add("Shift2", _shift2)
                _items.Add("Shift3", _shift3)
                _items.Add("Shift4", _shift4)
                _items.Add("Shift5", _shift5)
                _items.Add("Shift6", _shift6)
                _items.Add("Shift7", _shift7)
                _items.Add("Shift8", _shift8)
                _items.Add("Shift9", _shift9)
                _items.Add("Shift10", _shift10)
                _items.Add("Shift11", _shift11)
                _items.Add("Shift12", _shift12)
                _items.Add("Shift13", _shift13)
                _items.Add("Shift14", _shift14)
                _items.Add("Rate1", _rate1)
                _items.Add("Rate2", _rate2)
                _items.Add("Rate3", _rate3)
                _items.Add("Rate4", _rate4)
                _items.Add("Rate5", _rate5)
                _items.Add("Rate6", _rate6)
                _items.Add("Rate7", _rate7)
                _items.Add("Rate8", _rate8)
                _items.Add("Rate9", _rate9)
                _items.Add("Rate10", _rate10)
                _items.Add("Rate11", _rate11)
                _items.Add("Rate12", _rate12)
                _items.Add("Rate13", _rate13)
                _items.Add("Rate14", _rate14)
            End If
            ' Callers receive the cached instance itself, so two reads with no setter call in
            ' between return the same object.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Lazily creates one shared record whose fields all hold the MinValue, String.Empty or
    ''' DATETIME_NULL markers, then returns that instance on every call. Because the properties are
    ''' writable, assigning to a property of Empty changes it for every later caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty As TransactionManagerShift
        Get
            If _empty Is Nothing Then
                ' The object initializer goes through the setters, so the new instance starts with
                ' a cleared Items cache.
                _empty = New TransactionManagerShift With {
                    .EntityID = Long.MinValue,
                    .FiscalYear = String.Empty,
                    .PeriodNo = Integer.MinValue,
                    .EmployeeID = Long.MinValue,
                    .ShiftDate = MxConstants.DATETIME_NULL,
                    .ShiftType = Integer.MinValue,
                    .Shift1 = Double.MinValue,
                    .Shift2 = Double.MinValue,
                    .Shift3 = Double.MinValue,
                    .Shift4 = Double.MinValue,
                    .Shift5 = Double.MinValue,
                    .Shift6 = Double.MinValue,
                    .Shift7 = Double.MinValue,
                    .Shift8 = Double.MinValue,
                    .Shift9 = Double.MinValue,
                    .Shift10 = Double.MinValue,
                    .Shift11 = Double.MinValue,
                    .Shift12 = Double.MinValue,
                    .Shift13 = Double.MinValue,
                    .Shift14 = Double.MinValue,
                    .Rate1 = Decimal.MinValue,
                    .Rate2 = Decimal.MinValue,
                    .Rate3 = Decimal.MinValue,
                    .Rate4 = Decimal.MinValue,
                    .Rate5 = Decimal.MinValue,
                    .Rate6 = Decimal.MinValue,
                    .Rate7 = Decimal.MinValue,
                    .Rate8 = Decimal.MinValue,
                    .Rate9 = Decimal.MinValue,
                    .Rate10 = Decimal.MinValue,
                    .Rate11 = Decimal.MinValue,
                    .Rate12 = Decimal.MinValue,
                    .Rate13 = Decimal.MinValue,
                    .Rate14 = Decimal.MinValue}
            End If
            Return _empty
        End Get
    End Property
End Class

''' <summary>
''' List type for loading several shift records from one reader. Beyond what List provides, it adds
''' only construction from a reader and conversion to the base type.
''' </summary>
<Serializable()> Public Class TransactionManagerShiftList
    Inherits List(Of TransactionManagerShift)

    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' Consumes the reader to its end, adding one record per row in reader order. An empty result
    ''' set gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Do While reader.Read()
            ' Passing False keeps the per-row constructor from closing the reader. With True, the
            ' first row would close it and the next Read call would fail.
            MyBase.Add(New TransactionManagerShift(reader, False))
        Loop
        ' IsClosed is checked so that a reader already closed elsewhere is not closed a second
        ' time.
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Copies the items into a new List(Of MxBusinessObject) for code that takes the base type. The
    ''' list is new, but it holds the same record objects, so an edit to a record shows in both.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray())
    End Function
End Class
